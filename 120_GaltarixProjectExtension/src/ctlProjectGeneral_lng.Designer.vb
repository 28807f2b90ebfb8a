Option Strict Off
Option Explicit On
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ctlProjectGeneral_lng
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlProjectGeneral_lng", GetType(ctlProjectGeneral_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property ClassificationResult() As String
        Get
            Return ResourceManager.GetString("ClassificationResult", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property InvalidContrastSensitivity() As String
        Get
            Return ResourceManager.GetString("InvalidContrastSensitivity", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property InvalidNoiseSensitivity() As String
        Get
            Return ResourceManager.GetString("InvalidNoiseSensitivity", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OL_AskCreateDirectory() As String
        Get
            Return ResourceManager.GetString("OL_AskCreateDirectory", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OL_CannotCreateDirectory() As String
        Get
            Return ResourceManager.GetString("OL_CannotCreateDirectory", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OL_InvalidCharInPath() As String
        Get
            Return ResourceManager.GetString("OL_InvalidCharInPath", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OL_NoMappedDrivesAllowed() As String
        Get
            Return ResourceManager.GetString("OL_NoMappedDrivesAllowed", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OL_NoRelativePathsAllowed() As String
        Get
            Return ResourceManager.GetString("OL_NoRelativePathsAllowed", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OL_PathInvalid() As String
        Get
            Return ResourceManager.GetString("OL_PathInvalid", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OL_SelectDirectory() As String
        Get
            Return ResourceManager.GetString("OL_SelectDirectory", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property optDocSepUnclass0() As String
        Get
            Return ResourceManager.GetString("optDocSepUnclass0", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property optDocSepUnclass1() As String
        Get
            Return ResourceManager.GetString("optDocSepUnclass1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property optDocSepUnclass2() As String
        Get
            Return ResourceManager.GetString("optDocSepUnclass2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOLTIPTEXT_AutoExportScript() As String
        Get
            Return ResourceManager.GetString("TOOLTIPTEXT_AutoExportScript", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOLTIPTEXT_ContrastSensitivity() As String
        Get
            Return ResourceManager.GetString("TOOLTIPTEXT_ContrastSensitivity", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOLTIPTEXT_HandleImagesBitonalForWeb() As String
        Get
            Return ResourceManager.GetString("TOOLTIPTEXT_HandleImagesBitonalForWeb", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOLTIPTEXT_HandleThumbnailsInFileSystem() As String
        Get
            Return ResourceManager.GetString("TOOLTIPTEXT_HandleThumbnailsInFileSystem", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOLTIPTEXT_NoiseSensitivity() As String
        Get
            Return ResourceManager.GetString("TOOLTIPTEXT_NoiseSensitivity", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOLTIPTEXT_TrackFieldProperties() As String
        Get
            Return ResourceManager.GetString("TOOLTIPTEXT_TrackFieldProperties", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOLTIPTEXT_UseRichLayout() As String
        Get
            Return ResourceManager.GetString("TOOLTIPTEXT_UseRichLayout", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOLTIPTITLE_AutoExportScript() As String
        Get
            Return ResourceManager.GetString("TOOLTIPTITLE_AutoExportScript", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOLTIPTITLE_ContrastSensitivity() As String
        Get
            Return ResourceManager.GetString("TOOLTIPTITLE_ContrastSensitivity", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOLTIPTITLE_NoiseSensitivity() As String
        Get
            Return ResourceManager.GetString("TOOLTIPTITLE_NoiseSensitivity", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOLTIPTITLE_TrackFieldProperties() As String
        Get
            Return ResourceManager.GetString("TOOLTIPTITLE_TrackFieldProperties", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TOOLTIPTITLE_UseRichLayout() As String
        Get
            Return ResourceManager.GetString("TOOLTIPTITLE_UseRichLayout", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WARNING_DisableFoldering() As String
        Get
            Return ResourceManager.GetString("WARNING_DisableFoldering", resourceCulture)
        End Get
    End Property
End Class
