Option Strict On
Option Explicit On


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ctlZones_lng
    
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
                resourceMan = New Global.System.Resources.ResourceManager("Galtarix.Locator.A2iAZone.ctlZones_lng", GetType(ctlZones_lng).Assembly)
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
    
    '''<summary>
    '''  Looks up a localized string similar to If you confirm this message or click on &apos;Yes&apos; the zone profile of all concerned pages will be deleted. 
    '''Do you really want to change the document type?.
    '''</summary>
    Friend Shared ReadOnly Property AskChangeDocumentType() As String
        Get
            Return ResourceManager.GetString("AskChangeDocumentType", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to You change the document type. 
    '''All existing zones will be deleted. 
    '''Do you really want to change the document type?.
    '''</summary>
    Friend Shared ReadOnly Property AskChangeDocumentType2() As String
        Get
            Return ResourceManager.GetString("AskChangeDocumentType2", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to All existing zones will be deleted. 
    '''Zonal OCR Reader and subreaders signedness have been modified. 
    '''Do you really want to change the zonal OCR reader?.
    '''</summary>
    Friend Shared ReadOnly Property AskChangeReader() As String
        Get
            Return ResourceManager.GetString("AskChangeReader", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Background Removal.
    '''</summary>
    Friend Shared ReadOnly Property BackgroundRemoval() As String
        Get
            Return ResourceManager.GetString("BackgroundRemoval", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Activate the background removal to eliminate noise inside the zone image.
    '''</summary>
    Friend Shared ReadOnly Property BRNeedsReg() As String
        Get
            Return ResourceManager.GetString("BRNeedsReg", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Default Ocr.
    '''</summary>
    Friend Shared ReadOnly Property DefaultOcr() As String
        Get
            Return ResourceManager.GetString("DefaultOcr", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Default Omr.
    '''</summary>
    Friend Shared ReadOnly Property DefaultOmr() As String
        Get
            Return ResourceManager.GetString("DefaultOmr", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to &lt;Disabled&gt;.
    '''</summary>
    Friend Shared ReadOnly Property Disabled() As String
        Get
            Return ResourceManager.GetString("Disabled", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to &lt;Enabled&gt;.
    '''</summary>
    Friend Shared ReadOnly Property Enabled() As String
        Get
            Return ResourceManager.GetString("Enabled", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Group.
    '''</summary>
    Friend Shared ReadOnly Property Group() As String
        Get
            Return ResourceManager.GetString("Group", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Member of.
    '''</summary>
    Friend Shared ReadOnly Property MemberOf() As String
        Get
            Return ResourceManager.GetString("MemberOf", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to The zone name is empty..
    '''</summary>
    Friend Shared ReadOnly Property NameEmpty() As String
        Get
            Return ResourceManager.GetString("NameEmpty", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to The zone name is already in use..
    '''</summary>
    Friend Shared ReadOnly Property NameExists() As String
        Get
            Return ResourceManager.GetString("NameExists", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to &lt;None&gt;.
    '''</summary>
    Friend Shared ReadOnly Property [None]() As String
        Get
            Return ResourceManager.GetString("None", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to No reference or test document is defined.
    '''</summary>
    Friend Shared ReadOnly Property NoRefOrTestDocAvailable() As String
        Get
            Return ResourceManager.GetString("NoRefOrTestDocAvailable", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Omr.
    '''</summary>
    Friend Shared ReadOnly Property OMR() As String
        Get
            Return ResourceManager.GetString("OMR", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Automatic.
    '''</summary>
    Friend Shared ReadOnly Property OptAutomatic() As String
        Get
            Return ResourceManager.GetString("OptAutomatic", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to None.
    '''</summary>
    Friend Shared ReadOnly Property OptNone() As String
        Get
            Return ResourceManager.GetString("OptNone", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to OCR.
    '''</summary>
    Friend Shared ReadOnly Property OptOCR() As String
        Get
            Return ResourceManager.GetString("OptOCR", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Name.
    '''</summary>
    Friend Shared ReadOnly Property TGridHeaderName() As String
        Get
            Return ResourceManager.GetString("TGridHeaderName", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Page.
    '''</summary>
    Friend Shared ReadOnly Property TGridHeaderPage() As String
        Get
            Return ResourceManager.GetString("TGridHeaderPage", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Profile.
    '''</summary>
    Friend Shared ReadOnly Property TGridHeaderProfile() As String
        Get
            Return ResourceManager.GetString("TGridHeaderProfile", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Type.
    '''</summary>
    Friend Shared ReadOnly Property TGridHeaderType() As String
        Get
            Return ResourceManager.GetString("TGridHeaderType", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Voting.
    '''</summary>
    Friend Shared ReadOnly Property Voting() As String
        Get
            Return ResourceManager.GetString("Voting", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to The text recognition will be executed with multiple ocr readers and a voting on the result..
    '''</summary>
    Friend Shared ReadOnly Property VotingOnlyForOcr() As String
        Get
            Return ResourceManager.GetString("VotingOnlyForOcr", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Voting with.
    '''</summary>
    Friend Shared ReadOnly Property VotingWith() As String
        Get
            Return ResourceManager.GetString("VotingWith", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Zone Name.
    '''</summary>
    Friend Shared ReadOnly Property ZoneName() As String
        Get
            Return ResourceManager.GetString("ZoneName", resourceCulture)
        End Get
    End Property
End Class
