<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ctlMasterItem_lng
    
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.Table.ctlMasterItem_lng", GetType(ctlMasterItem_lng).Assembly)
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
    
    Friend Shared ReadOnly Property InvalidAnchorLocator() As String
        Get
            Return ResourceManager.GetString("InvalidAnchorLocator", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MissingAnchorLocator() As String
        Get
            Return ResourceManager.GetString("MissingAnchorLocator", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PressRefresh() As String
        Get
            Return ResourceManager.GetString("PressRefresh", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TTH_ManyComments() As String
        Get
            Return ResourceManager.GetString("TTH_ManyComments", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TTH_RefreshTheLocator() As String
        Get
            Return ResourceManager.GetString("TTH_RefreshTheLocator", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TTT_ManyComments() As String
        Get
            Return ResourceManager.GetString("TTT_ManyComments", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TTT_RefreshTheLocator() As String
        Get
            Return ResourceManager.GetString("TTT_RefreshTheLocator", resourceCulture)
        End Get
    End Property
End Class
