' Strongly typed accessors for the localized strings of a hotkey and shortcut customization grid:
' column headers and tooltips, messages about disabled or already-assigned keys, file load and
' save errors, and import and export confirmations. Each property asks one shared, lazily created
' ResourceManager for its key and passes Culture, so a Nothing Culture means the current thread's
' UI culture decides which translation is returned.
Namespace My.Resources

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over these members by default.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class ctlCustomizeHotkeysGrid_lng

        ''' <summary>
        ''' Stays Nothing until ResourceManager is first read.
        ''' </summary>
        Private Shared resourceMan As Global.System.Resources.ResourceManager

        ''' <summary>
        ''' Nothing by default; because it is Shared, setting it changes lookups made through this
        ''' class on every thread.
        ''' </summary>
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        ''' <summary>
        ''' Every member is Shared, so no instance is needed to read a string.
        ''' </summary>
        Friend Sub New()
            MyBase.New()
        End Sub

        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' No lock guards this check, so two threads racing here may each build a manager;
                ' the last assignment is kept, and both managers read the same resources.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    ' The base name must equal the manifest name of the embedded resources in this
                    ' assembly; if it does not, GetString throws MissingManifestResourceException.
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Shared.ctlCustomizeHotkeysGrid_lng", GetType(ctlCustomizeHotkeysGrid_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property ColumnToolHeader() As String
            Get
                ' GetString returns Nothing when the key exists in neither the requested culture
                ' nor its fallbacks, and the same holds for every property below.
                Return ResourceManager.GetString("ColumnToolHeader", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ColumnToolTooltip() As String
            Get
                ' Header and tooltip keys come in pairs named Column<Name>Header and
                ' Column<Name>Tooltip, here for the Tool column.
                Return ResourceManager.GetString("ColumnToolTooltip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ColumnHotkeyHeader() As String
            Get
                Return ResourceManager.GetString("ColumnHotkeyHeader", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ColumnHotkeyTooltip() As String
            Get
                ' Tooltip for the Hotkey column, paired with ColumnHotkeyHeader.
                Return ResourceManager.GetString("ColumnHotkeyTooltip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ColumnMenuHeader() As String
            Get
                Return ResourceManager.GetString("ColumnMenuHeader", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ColumnMenuTooltip() As String
            Get
                ' Tooltip paired with ColumnMenuHeader; the Menu column has no Disabled variant in
                ' this class.
                Return ResourceManager.GetString("ColumnMenuTooltip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ColumnShortcutHeader() As String
            Get
                Return ResourceManager.GetString("ColumnShortcutHeader", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ColumnShortcutTooltip() As String
            Get
                Return ResourceManager.GetString("ColumnShortcutTooltip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DisabledColumnShortcutTooltip() As String
            Get
                ' Disabled variant of ColumnShortcutTooltip, stored under its own key so it can be
                ' translated separately.
                Return ResourceManager.GetString("DisabledColumnShortcutTooltip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DisabledColumnHotkeyTooltip() As String
            Get
                ' Disabled variant of ColumnHotkeyTooltip.
                Return ResourceManager.GetString("DisabledColumnHotkeyTooltip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorLoadingFile() As String
            Get
                ' Load and save errors have separate keys, so each can be translated on its own.
                Return ResourceManager.GetString("ErrorLoadingFile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorSavingFile() As String
            Get
                Return ResourceManager.GetString("ErrorSavingFile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HotKeyAlreadyAssigned() As String
            Get
                ' This key has a capital K in the middle, unlike the Hotkey keys around it; the
                ' key string must match the resource name exactly.
                Return ResourceManager.GetString("HotKeyAlreadyAssigned", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HotkeysDisabled() As String
            Get
                ' Each Disabled message has a counterpart under the same key with the suffix None.
                Return ResourceManager.GetString("HotkeysDisabled", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HotkeysDisabledNone() As String
            Get
                Return ResourceManager.GetString("HotkeysDisabledNone", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HotkeySettingsFileSuccessfullyExported() As String
            Get
                ' Export and import confirmations for hotkey settings; the CustomMenu variants at
                ' the end of the class use longer keys.
                Return ResourceManager.GetString("HotkeySettingsFileSuccessfullyExported", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HotkeySettingsFileSuccessfullyImported() As String
            Get
                Return ResourceManager.GetString("HotkeySettingsFileSuccessfullyImported", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastMenuDeletion() As String
            Get
                Return ResourceManager.GetString("LastMenuDeletion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShortcutKeyAlreadyAssigned() As String
            Get
                ' Shortcut counterpart of HotKeyAlreadyAssigned, following the same
                ' Hotkey-to-Shortcut naming as the Disabled messages.
                Return ResourceManager.GetString("ShortcutKeyAlreadyAssigned", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShortcutsDisabled() As String
            Get
                Return ResourceManager.GetString("ShortcutsDisabled", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShortcutsDisabledNone() As String
            Get
                Return ResourceManager.GetString("ShortcutsDisabledNone", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HotkeyCustomMenuSettingsFileSuccessfullyExported() As String
            Get
                ' This key is HotkeySettingsFileSuccessfullyExported with CustomMenu inserted;
                ' each key resolves to its own text.
                Return ResourceManager.GetString("HotkeyCustomMenuSettingsFileSuccessfullyExported", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HotkeyCustomMenuSettingsFileSuccessfullyImported() As String
            Get
                Return ResourceManager.GetString("HotkeyCustomMenuSettingsFileSuccessfullyImported", resourceCulture)
            End Get
        End Property

    End Class
End Namespace
