Namespace My.Resources
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class dlgAnchorProperties_lng
    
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.AdvZone.dlgAnchorProperties_lng", GetType(dlgAnchorProperties_lng).Assembly)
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
    
    Friend Shared ReadOnly Property BLOBNotification() As String
        Get
            Return ResourceManager.GetString("BLOBNotification", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property BLOBType() As String
        Get
            Return ResourceManager.GetString("BLOBType", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CtlBLOBAnchorType() As String
        Get
            Return ResourceManager.GetString("CtlBLOBAnchorType", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CtlGraphicAnchorType() As String
        Get
            Return ResourceManager.GetString("CtlGraphicAnchorType", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CtlTextAnchorType() As String
        Get
            Return ResourceManager.GetString("CtlTextAnchorType", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DlgAnchorSettings() As String
        Get
            Return ResourceManager.GetString("DlgAnchorSettings", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property gbViewer() As String
        Get
            Return ResourceManager.GetString("gbViewer", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GeneralAnchorTypes() As String
        Get
            Return ResourceManager.GetString("GeneralAnchorTypes", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GraphicType() As String
        Get
            Return ResourceManager.GetString("GraphicType", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property lblThreshold() As String
        Get
            Return ResourceManager.GetString("lblThreshold", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NoAnchorDefined() As String
        Get
            Return ResourceManager.GetString("NoAnchorDefined", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TextType() As String
        Get
            Return ResourceManager.GetString("TextType", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TTI_BlobRB() As String
        Get
            Return ResourceManager.GetString("TTI_BlobRB", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TTI_GraphicRB() As String
        Get
            Return ResourceManager.GetString("TTI_GraphicRB", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TTI_TextRB() As String
        Get
            Return ResourceManager.GetString("TTI_TextRB", resourceCulture)
        End Get
    End Property
End Class
End Namespace
