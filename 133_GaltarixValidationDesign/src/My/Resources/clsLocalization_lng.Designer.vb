Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Class clsLocalization_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New
        End Sub
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.clsLocalization_lng", GetType(clsLocalization_lng).Assembly)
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
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property CAPTION_DlgLocalizations_Button() As String
            Get
                Return ResourceManager.GetString("CAPTION_DlgLocalizations_Button", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CAPTION_DlgLocalizations_DisplayName() As String
            Get
                Return ResourceManager.GetString("CAPTION_DlgLocalizations_DisplayName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CAPTION_DlgLocalizations_DocumentViewer() As String
            Get
                Return ResourceManager.GetString("CAPTION_DlgLocalizations_DocumentViewer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CAPTION_DlgLocalizations_Group() As String
            Get
                Return ResourceManager.GetString("CAPTION_DlgLocalizations_Group", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CAPTION_DlgLocalizations_InplaceEditor() As String
            Get
                Return ResourceManager.GetString("CAPTION_DlgLocalizations_InplaceEditor", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CAPTION_DlgLocalizations_Label() As String
            Get
                Return ResourceManager.GetString("CAPTION_DlgLocalizations_Label", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CAPTION_DlgLocalizations_Tab() As String
            Get
                Return ResourceManager.GetString("CAPTION_DlgLocalizations_Tab", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CAPTION_DlgLocalizations_Table() As String
            Get
                Return ResourceManager.GetString("CAPTION_DlgLocalizations_Table", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Info_MultipleSelectionNotSupported() As String
            Get
                Return ResourceManager.GetString("Info_MultipleSelectionNotSupported", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PROPERTY_DisplayName() As String
            Get
                Return ResourceManager.GetString("PROPERTY_DisplayName", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
