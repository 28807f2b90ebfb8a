<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ctlProfiles_lng
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlProfiles_lng", GetType(ctlProfiles_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property CannotDeleteDefaultProfile() As String
        Get
            Return ResourceManager.GetString("CannotDeleteDefaultProfile", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CopyOf() As String
        Get
            Return ResourceManager.GetString("CopyOf", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DeleteAndReplaceWithFallBack() As String
        Get
            Return ResourceManager.GetString("DeleteAndReplaceWithFallBack", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DeleteProfile() As String
        Get
            Return ResourceManager.GetString("DeleteProfile", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DeprecateEngineImportWarningMessage() As String
        Get
            Return ResourceManager.GetString("DeprecateEngineImportWarningMessage", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EmptyProfileName() As String
        Get
            Return ResourceManager.GetString("EmptyProfileName", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ExportTitle() As String
        Get
            Return ResourceManager.GetString("ExportTitle", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Filter() As String
        Get
            Return ResourceManager.GetString("Filter", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ImportTitle() As String
        Get
            Return ResourceManager.GetString("ImportTitle", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ListColClass() As String
        Get
            Return ResourceManager.GetString("ListColClass", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ListColMethods() As String
        Get
            Return ResourceManager.GetString("ListColMethods", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ListColName() As String
        Get
            Return ResourceManager.GetString("ListColName", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ListColType() As String
        Get
            Return ResourceManager.GetString("ListColType", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PageProfileInUse() As String
        Get
            Return ResourceManager.GetString("PageProfileInUse", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ProfileExists() As String
        Get
            Return ResourceManager.GetString("ProfileExists", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ProfileName() As String
        Get
            Return ResourceManager.GetString("ProfileName", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ProfileTypePage() As String
        Get
            Return ResourceManager.GetString("ProfileTypePage", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ProfileTypeZoneOCR() As String
        Get
            Return ResourceManager.GetString("ProfileTypeZoneOCR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ProfileTypeZoneOMR() As String
        Get
            Return ResourceManager.GetString("ProfileTypeZoneOMR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ProfileUsedAsFallback() As String
        Get
            Return ResourceManager.GetString("ProfileUsedAsFallback", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ZoneProfileInUse() As String
        Get
            Return ResourceManager.GetString("ZoneProfileInUse", resourceCulture)
        End Get
    End Property
End Class
