'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class clsProjectExt_lng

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
                resourceMan = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.clsProjectExt_lng", GetType(clsProjectExt_lng).Assembly)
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

    Friend Shared ReadOnly Property DlgCaptionProperties() As String
        Get
            Return ResourceManager.GetString("DlgCaptionProperties", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property DlgCaptionPropertiesWithoutType() As String
        Get
            Return ResourceManager.GetString("DlgCaptionPropertiesWithoutType", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property IsActivated() As String
        Get
            Return ResourceManager.GetString("IsActivated", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Locked() As String
        Get
            Return ResourceManager.GetString("Locked", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property LockedBecauseOpened() As String
        Get
            Return ResourceManager.GetString("LockedBecauseOpened", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Needs_activation() As String
        Get
            Return ResourceManager.GetString("Needs activation", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NoProtection() As String
        Get
            Return ResourceManager.GetString("NoProtection", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Read_Protection_Password() As String
        Get
            Return ResourceManager.GetString("Read Protection Password", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Unlocked() As String
        Get
            Return ResourceManager.GetString("Unlocked", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Write_Protection_Password() As String
        Get
            Return ResourceManager.GetString("Write Protection Password", resourceCulture)
        End Get
    End Property
End Class
