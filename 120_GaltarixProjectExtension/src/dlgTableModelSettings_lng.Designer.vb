Option Explicit On
Option Strict On

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
Friend Class dlgTableModelSettings_lng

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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.dlgTableModelSettings_lng", GetType(dlgTableModelSettings_lng).Assembly)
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
    '''  Looks up a localized string similar to &lt;Default&gt;.
    '''</summary>
    Friend Shared ReadOnly Property _Default() As String
        Get
            Return ResourceManager.GetString("Default", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Column &apos;{0}&apos; already exists..
    '''</summary>
    Friend Shared ReadOnly Property ColExists() As String
        Get
            Return ResourceManager.GetString("ColExists", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Column.
    '''</summary>
    Friend Shared ReadOnly Property colname() As String
        Get
            Return ResourceManager.GetString("colname", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Columns.
    '''</summary>
    Friend Shared ReadOnly Property Columns() As String
        Get
            Return ResourceManager.GetString("Columns", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Model.
    '''</summary>
    Friend Shared ReadOnly Property lblModel() As String
        Get
            Return ResourceManager.GetString("lblModel", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to One column must be visible.
    '''</summary>
    Friend Shared ReadOnly Property One_visible() As String
        Get
            Return ResourceManager.GetString("One visible", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Edit the default field.
    '''</summary>
    Friend Shared ReadOnly Property TOOLTIP_EditDefault() As String
        Get
            Return ResourceManager.GetString("TOOLTIP_EditDefault", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Type.
    '''</summary>
    Friend Shared ReadOnly Property TypeName() As String
        Get
            Return ResourceManager.GetString("TypeName", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Use.
    '''</summary>
    Friend Shared ReadOnly Property Use() As String
        Get
            Return ResourceManager.GetString("Use", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Visible.
    '''</summary>
    Friend Shared ReadOnly Property Visible() As String
        Get
            Return ResourceManager.GetString("Visible", resourceCulture)
        End Get
    End Property
End Class
