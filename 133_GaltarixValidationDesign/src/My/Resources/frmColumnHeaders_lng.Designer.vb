Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class frmColumnHeaders_lng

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.frmColumnHeaders_lng", GetType(frmColumnHeaders_lng).Assembly)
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

        Friend Shared ReadOnly Property ColName() As String
            Get
                Return ResourceManager.GetString("ColName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ColValue() As String
            Get
                Return ResourceManager.GetString("ColValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Localizations_Label_Property() As String
            Get
                Return ResourceManager.GetString("Localizations_Label_Property", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property QuestionSave() As String
            Get
                Return ResourceManager.GetString("QuestionSave", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Title() As String
            Get
                Return ResourceManager.GetString("Title", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Title_Localizations() As String
            Get
                Return ResourceManager.GetString("Title_Localizations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TOOL_Translations() As String
            Get
                Return ResourceManager.GetString("TOOL_Translations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TOOLTIP_Translations() As String
            Get
                Return ResourceManager.GetString("TOOLTIP_Translations", resourceCulture)
            End Get
        End Property


    End Class
End Namespace
