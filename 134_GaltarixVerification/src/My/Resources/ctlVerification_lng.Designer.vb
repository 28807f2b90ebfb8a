Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class ctlVerification_lng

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Verification.ctlVerification_lng", GetType(ctlVerification_lng).Assembly)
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

        Friend Shared ReadOnly Property InfoDoubleKeyAnyTime() As String
            Get
                Return ResourceManager.GetString("InfoDoubleKeyAnyTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfoDoubleKeyBlindAnyTime() As String
            Get
                Return ResourceManager.GetString("InfoDoubleKeyBlindAnyTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfoDoubleKeyBlindFirstTime() As String
            Get
                Return ResourceManager.GetString("InfoDoubleKeyBlindFirstTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfoDoubleKeyFirstTime() As String
            Get
                Return ResourceManager.GetString("InfoDoubleKeyFirstTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfoFieldConfirmation() As String
            Get
                Return ResourceManager.GetString("InfoFieldConfirmation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfoFieldConfirmationWithoutChanges() As String
            Get
                Return ResourceManager.GetString("InfoFieldConfirmationWithoutChanges", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfoVerifiedFieldNotVerifiedField() As String
            Get
                Return ResourceManager.GetString("InfoVerifiedFieldNotVerifiedField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfoVerifiedFieldNotVerifiedFields() As String
            Get
                Return ResourceManager.GetString("InfoVerifiedFieldNotVerifiedFields", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfoVerifiedFieldsNotVerifiedField() As String
            Get
                Return ResourceManager.GetString("InfoVerifiedFieldsNotVerifiedField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfoVerifiedFieldsNotVerifiedFields() As String
            Get
                Return ResourceManager.GetString("InfoVerifiedFieldsNotVerifiedFields", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NotVerifiedField() As String
            Get
                Return ResourceManager.GetString("NotVerifiedField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NotVerifiedFields() As String
            Get
                Return ResourceManager.GetString("NotVerifiedFields", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TOOL_Bottom() As String
            Get
                Return ResourceManager.GetString("TOOL_Bottom", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TOOL_Dock() As String
            Get
                Return ResourceManager.GetString("TOOL_Dock", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TOOL_DockTypeViewer() As String
            Get
                Return ResourceManager.GetString("TOOL_DockTypeViewer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TOOL_DockViewer() As String
            Get
                Return ResourceManager.GetString("TOOL_DockViewer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TOOL_FloatViewer() As String
            Get
                Return ResourceManager.GetString("TOOL_FloatViewer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TOOL_Left() As String
            Get
                Return ResourceManager.GetString("TOOL_Left", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TOOL_Right() As String
            Get
                Return ResourceManager.GetString("TOOL_Right", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TOOL_Top() As String
            Get
                Return ResourceManager.GetString("TOOL_Top", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Unclassified() As String
            Get
                Return ResourceManager.GetString("Unclassified", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Validation_is_not_licensed_() As String
            Get
                Return ResourceManager.GetString("Validation is not licensed!", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
