'''<summary>
'''A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ctlDocumentSeparation_lng

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub

    '''<summary>
    '''Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlDocumentSeparation_lng", GetType(ctlDocumentSeparation_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''Overrides the current thread's CurrentUICulture property for all
    '''resource lookups using this strongly typed resource class.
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

    Friend Shared ReadOnly Property ADSErrorImport() As String
        Get
            Return ResourceManager.GetString("ADSErrorImport", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ADSImportPathMissing() As String
        Get
            Return ResourceManager.GetString("ADSImportPathMissing", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ADSNoClsModelFile() As String
        Get
            Return ResourceManager.GetString("ADSNoClsModelFile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ADSNoDSModelFile() As String
        Get
            Return ResourceManager.GetString("ADSNoDSModelFile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ADSProjectImported() As String
        Get
            Return ResourceManager.GetString("ADSProjectImported", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ADSProjectImportedWithClasses() As String
        Get
            Return ResourceManager.GetString("ADSProjectImportedWithClasses", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ADSTooManyDSModelFiles() As String
        Get
            Return ResourceManager.GetString("ADSTooManyDSModelFiles", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ADSTooManyImgModelFiles() As String
        Get
            Return ResourceManager.GetString("ADSTooManyImgModelFiles", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ADSTooManyTxtModelFiles() As String
        Get
            Return ResourceManager.GetString("ADSTooManyTxtModelFiles", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property optDocSepUnclass0() As String
        Get
            Return ResourceManager.GetString("optDocSepUnclass0", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property optDocSepUnclass1() As String
        Get
            Return ResourceManager.GetString("optDocSepUnclass1", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property optDocSepUnclass2() As String
        Get
            Return ResourceManager.GetString("optDocSepUnclass2", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ReallyResetTDSPageClassifier() As String
        Get
            Return ResourceManager.GetString("ReallyResetTDSPageClassifier", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Warning_DynamicClassifiersCombinedWithDocumentSeparation() As String
        Get
            Return ResourceManager.GetString("Warning_DynamicClassifiersCombinedWithDocumentSeparation", resourceCulture)
        End Get
    End Property
End Class
