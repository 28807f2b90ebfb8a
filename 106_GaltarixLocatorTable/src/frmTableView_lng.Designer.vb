<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class frmTableView_lng
    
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.Table.frmTableView_lng", GetType(frmTableView_lng).Assembly)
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
    
    Friend Shared ReadOnly Property ColumnButton() As String
        Get
            Return ResourceManager.GetString("ColumnButton", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Delete_Zone() As String
        Get
            Return ResourceManager.GetString("Delete Zone", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DesignDocument() As String
        Get
            Return ResourceManager.GetString("DesignDocument", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property HighlightHint() As String
        Get
            Return ResourceManager.GetString("HighlightHint", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Sure_you_wanna_move_() As String
        Get
            Return ResourceManager.GetString("Sure you wanna move?", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TestDocuments() As String
        Get
            Return ResourceManager.GetString("TestDocuments", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_BestFit_Text() As String
        Get
            Return ResourceManager.GetString("TT_BestFit_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_BestFit_Title() As String
        Get
            Return ResourceManager.GetString("TT_BestFit_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_FitToWidth_Text() As String
        Get
            Return ResourceManager.GetString("TT_FitToWidth_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_FitToWidth_Title() As String
        Get
            Return ResourceManager.GetString("TT_FitToWidth_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_Help_Text() As String
        Get
            Return ResourceManager.GetString("TT_Help_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_Help_Title() As String
        Get
            Return ResourceManager.GetString("TT_Help_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_NextDoc_Text() As String
        Get
            Return ResourceManager.GetString("TT_NextDoc_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_NextDoc_Title() As String
        Get
            Return ResourceManager.GetString("TT_NextDoc_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_NextPage_Text() As String
        Get
            Return ResourceManager.GetString("TT_NextPage_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_NextPage_Title() As String
        Get
            Return ResourceManager.GetString("TT_NextPage_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_PrevDoc_Text() As String
        Get
            Return ResourceManager.GetString("TT_PrevDoc_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_PrevDoc_Title() As String
        Get
            Return ResourceManager.GetString("TT_PrevDoc_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_PrevPage_Text() As String
        Get
            Return ResourceManager.GetString("TT_PrevPage_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_PrevPage_Title() As String
        Get
            Return ResourceManager.GetString("TT_PrevPage_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_ShowImage_Text() As String
        Get
            Return ResourceManager.GetString("TT_ShowImage_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_ShowImage_Title() As String
        Get
            Return ResourceManager.GetString("TT_ShowImage_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_ShowText_Text() As String
        Get
            Return ResourceManager.GetString("TT_ShowText_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_ShowText_Title() As String
        Get
            Return ResourceManager.GetString("TT_ShowText_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_Source_Text() As String
        Get
            Return ResourceManager.GetString("TT_Source_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_Source_Title() As String
        Get
            Return ResourceManager.GetString("TT_Source_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_ZoomIn_Text() As String
        Get
            Return ResourceManager.GetString("TT_ZoomIn_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_ZoomIn_Title() As String
        Get
            Return ResourceManager.GetString("TT_ZoomIn_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_ZoomOut_Text() As String
        Get
            Return ResourceManager.GetString("TT_ZoomOut_Text", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_ZoomOut_Title() As String
        Get
            Return ResourceManager.GetString("TT_ZoomOut_Title", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Zone_Settings() As String
        Get
            Return ResourceManager.GetString("Zone Settings", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ZoneName() As String
        Get
            Return ResourceManager.GetString("ZoneName", resourceCulture)
        End Get
    End Property
End Class
