Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class clsButtonSettings_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.clsButtonSettings_lng", GetType(clsButtonSettings_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Anchoring.
        '''</summary>
        Friend Shared ReadOnly Property Anchoring() As String
            Get
                Return ResourceManager.GetString("Anchoring", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Determines which button edges are anchored to the edges of its container.
        '''</summary>
        Friend Shared ReadOnly Property AnchoringDescription() As String
            Get
                Return ResourceManager.GetString("AnchoringDescription", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DBLookup.
        '''</summary>
        Friend Shared ReadOnly Property CscValidationButtonTypeDBLookup() As String
            Get
                Return ResourceManager.GetString("CscValidationButtonTypeDBLookup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Standard.
        '''</summary>
        Friend Shared ReadOnly Property CscValidationButtonTypeStandard() As String
            Get
                Return ResourceManager.GetString("CscValidationButtonTypeStandard", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Edit the DBLookup settings.
        '''</summary>
        Friend Shared ReadOnly Property DBLookupSettings_Desc() As String
            Get
                Return ResourceManager.GetString("DBLookupSettings_Desc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DBLookup Settings.
        '''</summary>
        Friend Shared ReadOnly Property DBLookupSettings_Name() As String
            Get
                Return ResourceManager.GetString("DBLookupSettings_Name", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Invalid name.
        '''</summary>
        Friend Shared ReadOnly Property Invalid_name() As String
            Get
                Return ResourceManager.GetString("Invalid name", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Invalid text.
        '''</summary>
        Friend Shared ReadOnly Property Invalid_text() As String
            Get
                Return ResourceManager.GetString("Invalid text", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DBLookup.
        '''</summary>
        Friend Shared ReadOnly Property KatDBLookup() As String
            Get
                Return ResourceManager.GetString("KatDBLookup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Misc.
        '''</summary>
        Friend Shared ReadOnly Property KatMisc() As String
            Get
                Return ResourceManager.GetString("KatMisc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Location.
        '''</summary>
        Friend Shared ReadOnly Property Location() As String
            Get
                Return ResourceManager.GetString("Location", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Gets or sets the location of the button relative to its container.
        '''</summary>
        Friend Shared ReadOnly Property LocationDescription() As String
            Get
                Return ResourceManager.GetString("LocationDescription", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Name.
        '''</summary>
        Friend Shared ReadOnly Property Name() As String
            Get
                Return ResourceManager.GetString("Name", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Name exists.
        '''</summary>
        Friend Shared ReadOnly Property Name_exists() As String
            Get
                Return ResourceManager.GetString("Name exists", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Gets or sets the control name.
        '''</summary>
        Friend Shared ReadOnly Property NameDescription() As String
            Get
                Return ResourceManager.GetString("NameDescription", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to RTL.
        '''</summary>
        Friend Shared ReadOnly Property RTL() As String
            Get
                Return ResourceManager.GetString("RTL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to If true  the control is Right to Left (RTL).
        '''</summary>
        Friend Shared ReadOnly Property RTLDescription() As String
            Get
                Return ResourceManager.GetString("RTLDescription", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Shortcut.
        '''</summary>
        Friend Shared ReadOnly Property Shortcut() As String
            Get
                Return ResourceManager.GetString("Shortcut", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Shortcut key for the control.
        '''</summary>
        Friend Shared ReadOnly Property ShortcutDescription() As String
            Get
                Return ResourceManager.GetString("ShortcutDescription", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Size.
        '''</summary>
        Friend Shared ReadOnly Property Size() As String
            Get
                Return ResourceManager.GetString("Size", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Gets or sets the size of the button.
        '''</summary>
        Friend Shared ReadOnly Property SizeDescription() As String
            Get
                Return ResourceManager.GetString("SizeDescription", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Text.
        '''</summary>
        Friend Shared ReadOnly Property Text() As String
            Get
                Return ResourceManager.GetString("Text", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Text (includes text of controls contained in the form).
        '''</summary>
        Friend Shared ReadOnly Property TextDescription() As String
            Get
                Return ResourceManager.GetString("TextDescription", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
