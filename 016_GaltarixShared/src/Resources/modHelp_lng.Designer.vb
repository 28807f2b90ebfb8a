Namespace Resources
'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class modHelp_lng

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
                resourceMan = New Global.System.Resources.ResourceManager("Galtarix.Shared.modHelp_lng", GetType(modHelp_lng).Assembly)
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
    '''  Looks up a localized string similar to Cannot find browser!.
    '''</summary>
    Friend Shared ReadOnly Property Cannot_find_browser() As String
        Get
            Return ResourceManager.GetString("Cannot find browser", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Cannot find file!.
    '''</summary>
    Friend Shared ReadOnly Property Cannot_find_file() As String
        Get
            Return ResourceManager.GetString("Cannot find file", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Help Files.
    '''</summary>
    Friend Shared ReadOnly Property Help_Files() As String
        Get
            Return ResourceManager.GetString("Help Files", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Invalid help file!.
    '''</summary>
    Friend Shared ReadOnly Property Invalid_help_file() As String
        Get
            Return ResourceManager.GetString("Invalid help file", resourceCulture)
        End Get
    End Property
End Class
End Namespace
