' Holds the state of an extraction benchmark user control: tint colors, one-time setup flags for
' four grids, the chosen benchmark mode, a running flag, a save path and two benchmark objects. It
' also provides the constructor and disposal.
Imports Galtarix.TransConf.Repository.Interface

Partial Public Class ctlExtractionBenchmark
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer

    '
    ' Colors
    '
    Private m_LightGreen As Color = ColorTranslator.FromWin32(RGB(200, 255, 200))
    ''' <summary>
    ''' RGB packs red into the low byte, the same layout FromWin32 reads, so each tint keeps the
    ''' channel values listed.
    ''' </summary>
    Private m_LightYellow As Color = ColorTranslator.FromWin32(RGB(255, 255, 150))
    Private m_LightSkyBlue As Color = Color.LightSkyBlue
    Private m_LightRed As Color = ColorTranslator.FromWin32(RGB(255, 200, 200))
    Private m_bInitializedFieldsGrid As Boolean = False
    Private m_bInitializedSumGrid As Boolean = False
    Private m_bInitializedSumCompGrid As Boolean = False
    Private m_bInitializedFieldsCompGrid As Boolean = False
    Private m_currectBenchmarkOption As clsBenchmarkCommon.BenchmarkType = clsBenchmarkCommon.BenchmarkType.ExtractionOnlySelectedClass
    Private m_addingColumns As Boolean = False
    Private m_IsBenchmarkRunning As Boolean = False
    Private m_benchmarksSavePath As String = String.Empty
    ''' <summary>
    ''' Both instances are created with the control, so neither is Nothing once construction
    ''' finishes.
    ''' </summary>
    Private m_Benchmark1 As New clsBenchmarkExtraction
    Private m_Benchmark2 As New clsBenchmarkExtraction

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base cleanup still runs if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
