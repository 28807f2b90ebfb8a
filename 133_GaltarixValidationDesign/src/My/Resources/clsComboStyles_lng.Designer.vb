Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class clsComboStyles_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.clsComboStyles_lng", GetType(clsComboStyles_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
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

        Friend Shared ReadOnly Property ComboBehaviour() As String
            Get
                Return ResourceManager.GetString("ComboBehaviour", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ComboBehaviourDescription() As String
            Get
                Return ResourceManager.GetString("ComboBehaviourDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ComboStyle() As String
            Get
                Return ResourceManager.GetString("ComboStyle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ComboStyleDescription() As String
            Get
                Return ResourceManager.GetString("ComboStyleDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CscComboboxFillStyleDictionary() As String
            Get
                Return ResourceManager.GetString("CscComboboxFillStyleDictionary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CscComboboxFillStyleFillInScript() As String
            Get
                Return ResourceManager.GetString("CscComboboxFillStyleFillInScript", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CscComboboxFillStyleFixedList() As String
            Get
                Return ResourceManager.GetString("CscComboboxFillStyleFixedList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Delim() As String
            Get
                Return ResourceManager.GetString("Delim", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DelimDescription() As String
            Get
                Return ResourceManager.GetString("DelimDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Dictionary() As String
            Get
                Return ResourceManager.GetString("Dictionary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DictionaryDescription() As String
            Get
                Return ResourceManager.GetString("DictionaryDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DisplayDelim() As String
            Get
                Return ResourceManager.GetString("DisplayDelim", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DisplayDelimDescription() As String
            Get
                Return ResourceManager.GetString("DisplayDelimDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidDelimiter() As String
            Get
                Return ResourceManager.GetString("InvalidDelimiter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidLenght() As String
            Get
                Return ResourceManager.GetString("InvalidLenght", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property KatMisc() As String
            Get
                Return ResourceManager.GetString("KatMisc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowDescVal() As String
            Get
                Return ResourceManager.GetString("ShowDescVal", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowDescValDescription() As String
            Get
                Return ResourceManager.GetString("ShowDescValDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SortByDesc() As String
            Get
                Return ResourceManager.GetString("SortByDesc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SortByDescDescription() As String
            Get
                Return ResourceManager.GetString("SortByDescDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseDesc() As String
            Get
                Return ResourceManager.GetString("UseDesc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseDescDescription() As String
            Get
                Return ResourceManager.GetString("UseDescDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ValDelim() As String
            Get
                Return ResourceManager.GetString("ValDelim", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ValDelimDescription() As String
            Get
                Return ResourceManager.GetString("ValDelimDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Values() As String
            Get
                Return ResourceManager.GetString("Values", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ValuesDescription() As String
            Get
                Return ResourceManager.GetString("ValuesDescription", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
