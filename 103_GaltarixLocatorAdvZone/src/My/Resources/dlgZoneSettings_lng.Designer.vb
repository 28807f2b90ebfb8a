Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class dlgZoneSettings_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.AdvZone.dlgZoneSettings_lng", GetType(dlgZoneSettings_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property Anchors() As String
            Get
                Return ResourceManager.GetString("Anchors", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BRInfoNotAvailable() As String
            Get
                Return ResourceManager.GetString("BRInfoNotAvailable", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BRNotApplicable() As String
            Get
                Return ResourceManager.GetString("BRNotApplicable", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BROnlyWithReg() As String
            Get
                Return ResourceManager.GetString("BROnlyWithReg", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ClearBORPrompt() As String
            Get
                Return ResourceManager.GetString("ClearBORPrompt", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Confidence() As String
            Get
                Return ResourceManager.GetString("Confidence", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CopyGlobalProfile() As String
            Get
                Return ResourceManager.GetString("CopyGlobalProfile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CopyLocalProfile() As String
            Get
                Return ResourceManager.GetString("CopyLocalProfile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DefaultOcr() As String
            Get
                Return ResourceManager.GetString("DefaultOcr", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DefaultOmr() As String
            Get
                Return ResourceManager.GetString("DefaultOmr", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property dlgIPPPreviewTitle() As String
            Get
                Return ResourceManager.GetString("dlgIPPPreviewTitle", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorLocateTest() As String
            Get
                Return ResourceManager.GetString("ErrorLocateTest", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property General() As String
            Get
                Return ResourceManager.GetString("General", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HeaderHeight() As String
            Get
                Return ResourceManager.GetString("HeaderHeight", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HeaderLeft() As String
            Get
                Return ResourceManager.GetString("HeaderLeft", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HeaderTop() As String
            Get
                Return ResourceManager.GetString("HeaderTop", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HeaderWidth() As String
            Get
                Return ResourceManager.GetString("HeaderWidth", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Last() As String
            Get
                Return ResourceManager.GetString("Last", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LocalProfileName() As String
            Get
                Return ResourceManager.GetString("LocalProfileName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Name() As String
            Get
                Return ResourceManager.GetString("Name", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NameExists() As String
            Get
                Return ResourceManager.GetString("NameExists", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoCleanupMethods() As String
            Get
                Return ResourceManager.GetString("NoCleanupMethods", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoImageShownBecauseMultipleImages() As String
            Get
                Return ResourceManager.GetString("NoImageShownBecauseMultipleImages", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property None() As String
            Get
                Return ResourceManager.GetString("None", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoSampleProjectDefined() As String
            Get
                Return ResourceManager.GetString("NoSampleProjectDefined", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OCR() As String
            Get
                Return ResourceManager.GetString("OCR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OCRProfile() As String
            Get
                Return ResourceManager.GetString("OCRProfile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OMR() As String
            Get
                Return ResourceManager.GetString("OMR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OMRSettings() As String
            Get
                Return ResourceManager.GetString("OMRSettings", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Result() As String
            Get
                Return ResourceManager.GetString("Result", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SettingsForZone() As String
            Get
                Return ResourceManager.GetString("SettingsForZone", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SettingsForZones() As String
            Get
                Return ResourceManager.GetString("SettingsForZones", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UnknownName() As String
            Get
                Return ResourceManager.GetString("UnknownName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WARNING_SettingsDiffer() As String
            Get
                Return ResourceManager.GetString("WARNING_SettingsDiffer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ZoneIsMemberOf() As String
            Get
                Return ResourceManager.GetString("ZoneIsMemberOf", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
