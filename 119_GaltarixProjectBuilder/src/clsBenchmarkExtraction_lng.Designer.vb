'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class clsBenchmarkExtraction_lng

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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectBuilder.clsBenchmarkExtraction_lng", GetType(clsBenchmarkExtraction_lng).Assembly)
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

    Friend Shared ReadOnly Property AllFields() As String
        Get
            Return ResourceManager.GetString("AllFields", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property BenchmarkClass() As String
        Get
            Return ResourceManager.GetString("BenchmarkClass", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ExtractionComplete() As String
        Get
            Return ResourceManager.GetString("ExtractionComplete", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ExtractionFailed() As String
        Get
            Return ResourceManager.GetString("ExtractionFailed", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Filename() As String
        Get
            Return ResourceManager.GetString("Filename", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property PerformingBenchmark() As String
        Get
            Return ResourceManager.GetString("PerformingBenchmark", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property PerformingBenchmarkForClass() As String
        Get
            Return ResourceManager.GetString("PerformingBenchmarkForClass", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ProcessedDocuments1() As String
        Get
            Return ResourceManager.GetString("ProcessedDocuments1", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ProcessedDocuments2() As String
        Get
            Return ResourceManager.GetString("ProcessedDocuments2", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ProcessedDocumentsAndSkipped1() As String
        Get
            Return ResourceManager.GetString("ProcessedDocumentsAndSkipped1", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ProcessingDocument() As String
        Get
            Return ResourceManager.GetString("ProcessingDocument", resourceCulture)
        End Get
    End Property
End Class
