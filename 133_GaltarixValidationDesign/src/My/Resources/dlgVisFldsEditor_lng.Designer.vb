Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
    Friend Class dlgVisFldsEditor_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.dlgVisFldsEditor_lng", GetType(dlgVisFldsEditor_lng).Assembly)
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

        Friend Shared ReadOnly Property AtLeastOneVisibile() As String
            Get
                Return ResourceManager.GetString("AtLeastOneVisibile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FirstQuery() As String
            Get
                Return ResourceManager.GetString("FirstQuery", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FirstQuery_tooltip() As String
            Get
                Return ResourceManager.GetString("FirstQuery_tooltip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Not_on_invisible() As String
            Get
                Return ResourceManager.GetString("Not_on_invisible", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TableField() As String
            Get
                Return ResourceManager.GetString("TableField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TableField_tooltip() As String
            Get
                Return ResourceManager.GetString("TableField_tooltip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Visibility() As String
            Get
                Return ResourceManager.GetString("Visibility", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Visibility_tooltip() As String
            Get
                Return ResourceManager.GetString("Visibility_tooltip", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
