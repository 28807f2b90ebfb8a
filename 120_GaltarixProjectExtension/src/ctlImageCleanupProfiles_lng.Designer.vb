'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ctlImageCleanupProfiles_lng
    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlImageCleanupProfiles_lng", GetType(ctlImageCleanupProfiles_lng).Assembly)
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
    '''  Looks up a localized string similar to Copy of.
    '''</summary>
    Friend Shared ReadOnly Property CopyOf() As String
        Get
            Return ResourceManager.GetString("CopyOf", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Delete Profile.
    '''</summary>
    Friend Shared ReadOnly Property DeleteProfile() As String
        Get
            Return ResourceManager.GetString("DeleteProfile", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Import/Export IPP Configuration.
    '''</summary>
    Friend Shared ReadOnly Property dlgIPPProfileTitle() As String
        Get
            Return ResourceManager.GetString("dlgIPPProfileTitle", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to You must enter a profile name..
    '''</summary>
    Friend Shared ReadOnly Property EmptyProfileName() As String
        Get
            Return ResourceManager.GetString("EmptyProfileName", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Export IPP Configuration.
    '''</summary>
    Friend Shared ReadOnly Property ExportTitle() As String
        Get
            Return ResourceManager.GetString("ExportTitle", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to TOFF (*.toff)|*.toff.
    '''</summary>
    Friend Shared ReadOnly Property Filter() As String
        Get
            Return ResourceManager.GetString("Filter", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to IPP Profile is used by the following ImageCleanupProfile(s).
    '''</summary>
    Friend Shared ReadOnly Property ImageCleanupProfileInUse() As String
        Get
            Return ResourceManager.GetString("ImageCleanupProfileInUse", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Import IPP Configuration.
    '''</summary>
    Friend Shared ReadOnly Property ImportTitle() As String
        Get
            Return ResourceManager.GetString("ImportTitle", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to IPP Profiles List Column for methods.
    '''</summary>
    Friend Shared ReadOnly Property ListColMethods() As String
        Get
            Return ResourceManager.GetString("ListColMethods", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to IPP Profiles List Column for Name..
    '''</summary>
    Friend Shared ReadOnly Property ListColName() As String
        Get
            Return ResourceManager.GetString("ListColName", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to no methods defined for ...
    '''</summary>
    Friend Shared ReadOnly Property NoCleanupMethods() As String
        Get
            Return ResourceManager.GetString("NoCleanupMethods", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Page Profile is used by the following ImageCleanupProfile(s).
    '''</summary>
    Friend Shared ReadOnly Property PageProfileInUse() As String
        Get
            Return ResourceManager.GetString("PageProfileInUse", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to A profile with that name already exists in this project..
    '''</summary>
    Friend Shared ReadOnly Property ProfileExists() As String
        Get
            Return ResourceManager.GetString("ProfileExists", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Profile Name.
    '''</summary>
    Friend Shared ReadOnly Property ProfileName() As String
        Get
            Return ResourceManager.GetString("ProfileName", resourceCulture)
        End Get
    End Property
End Class
