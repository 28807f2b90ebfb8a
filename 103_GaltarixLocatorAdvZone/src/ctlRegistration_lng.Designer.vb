<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ctlRegistration_lng
    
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.AdvZone.ctlRegistration_lng", GetType(ctlRegistration_lng).Assembly)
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
    
    Friend Shared ReadOnly Property cbIgnoreManualAnchoring() As String
        Get
            Return ResourceManager.GetString("cbIgnoreManualAnchoring", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property chkRegImage_Text() As String
        Get
            Return ResourceManager.GetString("chkRegImage_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property chkRegImage_Title() As String
        Get
            Return ResourceManager.GetString("chkRegImage_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property chkRegLines_Text() As String
        Get
            Return ResourceManager.GetString("chkRegLines_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property chkRegLines_Title() As String
        Get
            Return ResourceManager.GetString("chkRegLines_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property chkRegLocalImage_Text() As String
        Get
            Return ResourceManager.GetString("chkRegLocalImage_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property chkRegLocalImage_Title() As String
        Get
            Return ResourceManager.GetString("chkRegLocalImage_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property chkRegLocalInvalidates_Text() As String
        Get
            Return ResourceManager.GetString("chkRegLocalInvalidates_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property chkRegLocalInvalidates_Title() As String
        Get
            Return ResourceManager.GetString("chkRegLocalInvalidates_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property chkRegLocalVectors_Text() As String
        Get
            Return ResourceManager.GetString("chkRegLocalVectors_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property chkRegLocalVectors_Title() As String
        Get
            Return ResourceManager.GetString("chkRegLocalVectors_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property chkRegOCR_Text() As String
        Get
            Return ResourceManager.GetString("chkRegOCR_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property chkRegOCR_Title() As String
        Get
            Return ResourceManager.GetString("chkRegOCR_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property lblMaxFail_Text() As String
        Get
            Return ResourceManager.GetString("lblMaxFail_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property lblMaxFail_Title() As String
        Get
            Return ResourceManager.GetString("lblMaxFail_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property lblMaxHor_Text() As String
        Get
            Return ResourceManager.GetString("lblMaxHor_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property lblMaxHor_Title() As String
        Get
            Return ResourceManager.GetString("lblMaxHor_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property lblMaxVer_Text() As String
        Get
            Return ResourceManager.GetString("lblMaxVer_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property lblMaxVer_Title() As String
        Get
            Return ResourceManager.GetString("lblMaxVer_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LoseAdvancedChanges() As String
        Get
            Return ResourceManager.GetString("LoseAdvancedChanges", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OptAdvanced() As String
        Get
            Return ResourceManager.GetString("OptAdvanced", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OptAutomatic() As String
        Get
            Return ResourceManager.GetString("OptAutomatic", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OptNone() As String
        Get
            Return ResourceManager.GetString("OptNone", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property optRegMetaMode_Text() As String
        Get
            Return ResourceManager.GetString("optRegMetaMode_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property optRegMetaMode_Title() As String
        Get
            Return ResourceManager.GetString("optRegMetaMode_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property picHelp_Text() As String
        Get
            Return ResourceManager.GetString("picHelp_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property picHelp_Title() As String
        Get
            Return ResourceManager.GetString("picHelp_Title", resourceCulture)
        End Get
    End Property
End Class
