Option Explicit On

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
Namespace My.Resources
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ctlAnchorGeneral_lng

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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.AdvZone.ctlAnchorGeneral_lng", GetType(ctlAnchorGeneral_lng).Assembly)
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

    '''<summary>
    '''  Looks up a localized string similar to Bottom Left.
    '''</summary>
    Friend Shared ReadOnly Property BottomLeft() As String
        Get
            Return ResourceManager.GetString("BottomLeft", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Bottom Right.
    '''</summary>
    Friend Shared ReadOnly Property BottomRight() As String
        Get
            Return ResourceManager.GetString("BottomRight", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to To save this profile, choose a new profile name.
    '''</summary>
    Friend Shared ReadOnly Property CopyGlobalProfile() As String
        Get
            Return ResourceManager.GetString("CopyGlobalProfile", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to To save this profile, choose a new profile name or the class/batch class name.
    '''</summary>
    Friend Shared ReadOnly Property CopyLocalProfile() As String
        Get
            Return ResourceManager.GetString("CopyLocalProfile", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Preprocessing Preview for Anchor.
    '''</summary>
    Friend Shared ReadOnly Property dlgIPPPreviewTitle() As String
        Get
            Return ResourceManager.GetString("dlgIPPPreviewTitle", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to General.
    '''</summary>
    Friend Shared ReadOnly Property grpGeneral() As String
        Get
            Return ResourceManager.GetString("grpGeneral", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Last.
    '''</summary>
    Friend Shared ReadOnly Property Last() As String
        Get
            Return ResourceManager.GetString("Last", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Height:.
    '''</summary>
    Friend Shared ReadOnly Property lblHeight() As String
        Get
            Return ResourceManager.GetString("lblHeight", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Left:.
    '''</summary>
    Friend Shared ReadOnly Property lblLeft() As String
        Get
            Return ResourceManager.GetString("lblLeft", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Page:.
    '''</summary>
    Friend Shared ReadOnly Property lblPage() As String
        Get
            Return ResourceManager.GetString("lblPage", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Reference point:.
    '''</summary>
    Friend Shared ReadOnly Property lblRefPoint() As String
        Get
            Return ResourceManager.GetString("lblRefPoint", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Top:.
    '''</summary>
    Friend Shared ReadOnly Property lblTop() As String
        Get
            Return ResourceManager.GetString("lblTop", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to inch.
    '''</summary>
    Friend Shared ReadOnly Property lblUnit1() As String
        Get
            Return ResourceManager.GetString("lblUnit1", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to inch.
    '''</summary>
    Friend Shared ReadOnly Property lblUnit2() As String
        Get
            Return ResourceManager.GetString("lblUnit2", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to inch.
    '''</summary>
    Friend Shared ReadOnly Property lblUnit3() As String
        Get
            Return ResourceManager.GetString("lblUnit3", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to inch.
    '''</summary>
    Friend Shared ReadOnly Property lblUnit4() As String
        Get
            Return ResourceManager.GetString("lblUnit4", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Width:.
    '''</summary>
    Friend Shared ReadOnly Property lblWidth() As String
        Get
            Return ResourceManager.GetString("lblWidth", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Local Extraction Profile.
    '''</summary>
    Friend Shared ReadOnly Property LocalProfileName() As String
        Get
            Return ResourceManager.GetString("LocalProfileName", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Name.
    '''</summary>
    Friend Shared ReadOnly Property Name() As String
        Get
            Return ResourceManager.GetString("Name", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to The name you have chosen already exists.
    '''</summary>
    Friend Shared ReadOnly Property NameExists() As String
        Get
            Return ResourceManager.GetString("NameExists", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to No cleanup methods available.
    '''</summary>
    Friend Shared ReadOnly Property NoCleanupMethods() As String
        Get
            Return ResourceManager.GetString("NoCleanupMethods", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Top Left.
    '''</summary>
    Friend Shared ReadOnly Property TopLeft() As String
        Get
            Return ResourceManager.GetString("TopLeft", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Top Right.
    '''</summary>
    Friend Shared ReadOnly Property TopRight() As String
        Get
            Return ResourceManager.GetString("TopRight", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Select the reference point of the anchor:.
    '''</summary>
    Friend Shared ReadOnly Property TTI_ReferencePoint() As String
        Get
            Return ResourceManager.GetString("TTI_ReferencePoint", resourceCulture)
        End Get
    End Property

End Class
End Namespace
