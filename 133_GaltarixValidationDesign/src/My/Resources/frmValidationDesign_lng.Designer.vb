Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
    Friend Class frmValidationDesign_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.frmValidationDesign_lng", GetType(frmValidationDesign_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property Close() As String
            Get
                Return ResourceManager.GetString("Close", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Help___() As String
            Get
                Return ResourceManager.GetString("Help...", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Invalid_argument() As String
            Get
                Return ResourceManager.GetString("Invalid argument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuFirstPage() As String
            Get
                Return ResourceManager.GetString("MenuFirstPage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuGrid() As String
            Get
                Return ResourceManager.GetString("MenuGrid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuHelp() As String
            Get
                Return ResourceManager.GetString("MenuHelp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuLastPage() As String
            Get
                Return ResourceManager.GetString("MenuLastPage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuNextPage() As String
            Get
                Return ResourceManager.GetString("MenuNextPage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuPage() As String
            Get
                Return ResourceManager.GetString("MenuPage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuPreviousPage() As String
            Get
                Return ResourceManager.GetString("MenuPreviousPage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuScriptWizard() As String
            Get
                Return ResourceManager.GetString("MenuScriptWizard", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuSize() As String
            Get
                Return ResourceManager.GetString("MenuSize", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuTools() As String
            Get
                Return ResourceManager.GetString("MenuTools", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PopupMenuHelp() As String
            Get
                Return ResourceManager.GetString("PopupMenuHelp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Validation_Form_Design_For_Class() As String
            Get
                Return ResourceManager.GetString("Validation Form Design For Class", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Validation_Form_Design_For_Class_and_Instance() As String
            Get
                Return ResourceManager.GetString("Validation Form Design For Class and Instance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Window() As String
            Get
                Return ResourceManager.GetString("Window", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
