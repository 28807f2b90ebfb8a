Imports Galtarix.Cascade.Project

''' <summary>
''' What the benchmarks share: the kinds of benchmark, the folder their files are saved in and how many are there,
''' and the class order their lists use.
''' </summary>
Public Class clsBenchmarkCommon

    Public Enum BenchmarkType
        btClassification
        ExtractionOnlySelectedClass
        ExtractionClassAndSubclasses
        ExtractionAllClasses
    End Enum

    ''' <summary>
    ''' The file pattern of a saved benchmark (dlgSaveBenchmark writes them); the screenshot beside it is a .jpg.
    ''' </summary>
    Public Const BenchmarkFilePattern As String = "*.xml"

    Private ReadOnly m_BenchmarksPath As String

    Public Sub New(ByVal benchmarksPath As String)
        m_BenchmarksPath = benchmarksPath
    End Sub

    ''' <summary>
    ''' The number of benchmarks saved in the folder (0 when the folder is not there).
    ''' </summary>
    Public ReadOnly Property BenchmarksCount() As Integer
        Get
            If String.IsNullOrEmpty(m_BenchmarksPath) OrElse Not System.IO.Directory.Exists(m_BenchmarksPath) Then Return 0
            Return System.IO.Directory.GetFiles(m_BenchmarksPath, BenchmarkFilePattern).Length
        End Get
    End Property

    ''' <summary>
    ''' Orders classes by name, ignoring case.
    ''' </summary>
    Public Class SortCscClassesAlphabetically
        Implements IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Return String.Compare(CType(x, CscClass).Name, CType(y, CscClass).Name, StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

End Class
