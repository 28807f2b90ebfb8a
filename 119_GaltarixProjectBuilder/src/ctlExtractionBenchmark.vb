Option Strict Off
Option Explicit On
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinEditors
Imports Galtarix.Cascade.Project
Imports Infragistics.Shared
Imports Infragistics.Win
Imports System.xml
Imports System.IO
Imports System.Threading
Imports BsiCommon
Imports System.Runtime.InteropServices
Imports Galtarix.Cascade.AFC.ImageService
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Shared
Imports Galtarix.TransConf.Repository.Interface

Imports Galtarix.TransConf.Common
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Cascade.Stat
Imports Galtarix.Transformation.DocumentSet
Imports System.Drawing.Color
Imports System.Drawing
Imports Galtarix.Transformation.Licensing

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ctlExtractionBenchmark
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    Friend WithEvents CompLabelAText As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents CompLabelA As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tlpOptions As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpBenchmark2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboSelectBenchmark2 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtCommentBenchmark2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDateBenchmark2 As System.Windows.Forms.TextBox
    Friend WithEvents btnDeleteBenchmark2 As System.Windows.Forms.Button
    Friend WithEvents lblCommentBenchmark2 As System.Windows.Forms.Label
    Friend WithEvents lblDateBenchmark2 As System.Windows.Forms.Label
    Friend WithEvents lblDetailsBenchmark2 As System.Windows.Forms.Label
    Friend WithEvents lblSelectBenchmark2 As System.Windows.Forms.Label
    Friend WithEvents grpBenchmark1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboSelectBenchmark1 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtCommentBenchmark1 As System.Windows.Forms.TextBox
    Friend WithEvents txtDateBenchmark1 As System.Windows.Forms.TextBox
    Friend WithEvents btnDeleteBenchmark1 As System.Windows.Forms.Button
    Friend WithEvents chkIsMasterBenchmark1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblCommentBenchmark1 As System.Windows.Forms.Label
    Friend WithEvents lblDateBenchmark1 As System.Windows.Forms.Label
    Friend WithEvents lblDetailsBenchmark1 As System.Windows.Forms.Label
    Friend WithEvents lblSelectBenchmark1 As System.Windows.Forms.Label
    Friend WithEvents grpSummaryComparison As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gridSumComp As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents grpDetailsComparison As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gridFieldsComp As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents FormatFieldCellsEditor As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
    Friend WithEvents btnCompare As System.Windows.Forms.Button

    'Class to handle Benchmarking of Extraction Fields
    'initialized at frmbenchmark.wfm level

    Private Const HELP_CONTEXT_ID_TAB_BENCHMARK As Integer = 60
    Private Const HELP_CONTEXT_ID_TAB_COMPARISON As Integer = 59

    ' key for column where file names are stored:
    Private Const FILE_NAME_COLUMN_KEY As String = "b14398c0-64cf-11e0-ae3e-0800200c9a66"
    ''' <summary>
    ''' Grid column keys must be unique within a band, so these fixed GUID strings must stay
    ''' distinct from each other and from any other key in the same grid. Changing one breaks every
    ''' lookup that still uses the old key.
    ''' </summary>
    Private Const BENCHMARK_CLASS_COLUMN_KEY As String = "ef9e9430-64cf-11e0-ae3e-0800200c9a66"
    Private Const A_COLUMN_KEY As String = "21ec8a00-64d0-11e0-ae3e-0800200c9a66"
    Private Const B_COLUMN_KEY As String = "26093e30-64d0-11e0-ae3e-0800200c9a66"
    Private Const C_COLUMN_KEY As String = "29a306c0-64d0-11e0-ae3e-0800200c9a66"
    Private Const D_COLUMN_KEY As String = "2e186240-64d0-11e0-ae3e-0800200c9a66"

    ' root folder xdoc loads from
    Private m_cscXfolder As CscXFolder
    ''' <summary>
    ''' The selected class and the project start as Nothing, so any code that reads them before they
    ''' are assigned would fail.
    ''' </summary>
    Private m_SelectedClass As CscClass
    Private m_Project As CscProject
    Private m_ParentForm As IDisable 'needed to handle enabling/disabling project panel when benchmarks running

    'benchmarking summary grid colors

    'handles access to benchmarking functionality 

    'track init status for benchmark tabs

    'track whether columns are being added to flex grid (because the grid's 
    '.rows values are reinitialized when new columns are added, which triggers the
    'selectionChanged event that tries to display something in the grid.
    'needs to be removed during add columns and replaced afterwards to prevent unexpected program crashes.

    'is a benchmark currently running?

    'save location for benchmarks

    'class that holds common functionality for both benchmark types (load old benchmarks from xml when page loaded, etc.
    Private m_commonBenchmarkClass As clsBenchmarkCommon

    'Main Benchmark variables

    ' added for licensing
    Private _projectType As ProjectType

    ' ctlExtractionBenchmark

    'need this so that if the summary page is moved to another tab it's changes are saved
    Private _statusText As String


    ' Column constants.
    Private Const COLUMN_MIN_WIDTH As Integer = 60

    ' Event for updating progress bar
    Public Event UpdateProgressBar As UpdateProgressBarEventHandler

    ' Event for updating progress label and information
    Public Event UpdateProgressLabel As UpdateProgressLabelEventHandler

    ' Event for updating benchmark is saved status
    Public Event BenchmarkSaved As BenchmarkSavedEventHandler

    ' event for updating benchmark is deleted status
    Public Event BenchmarkDeleted As BenchmarkDeletedEventHandler

    'event to handle hiding of benchmark display
    Public Event Hidden As HiddenEventHandler

    ' Events for cross communication between Validation and Classification classes
    Public Event DocumentSelected As DocumentSelectedEventHandler
    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached. The control still runs without a host,
    ''' but the actions these events ask the host to take then do not happen.
    ''' </summary>
    Public Event DisplaySelectionList As DisplaySelectionListEventHandler
    Public Event HideSelectionList As HideSelectionListEventHandler
    Public Event DisplayDocumentViewer As DisplayDocumentViewerEventHandler
    Public Event BtnCloseClicked As BtnCloseClickedEventHandler
    Public Event SelectionChanged As SelectionChangedEventHandler
    'added this event to allow main classification form to send document back to classification tree when benchmarking ends (makes sure benchmark displayed document is correct).
    Public Event BenchmarkStartRequested As BenchmarkStartRequestedEventHandler
    Public Event DocumentExtractionRequested As DocumentExtractionRequestedEventHandler
    Public Event InitRequested As InitRequestedEventHandler

    Public Delegate Sub UpdateProgressBarEventHandler(ByVal currentDocIndex As Integer)
    Public Delegate Sub UpdateProgressLabelEventHandler(ByVal text As String)
    Public Delegate Sub BenchmarkSavedEventHandler()
    Public Delegate Sub BenchmarkDeletedEventHandler()
    Public Delegate Sub HiddenEventHandler()
    Public Delegate Sub DocumentSelectedEventHandler(ByVal DocIndex As Integer, ByVal DocID As Integer)
    Public Delegate Sub DisplaySelectionListEventHandler()
    Public Delegate Sub HideSelectionListEventHandler()
    Public Delegate Sub DisplayDocumentViewerEventHandler(ByVal DocIndex As Integer, ByVal DocID As Integer)
    Public Delegate Sub BtnCloseClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub SelectionChangedEventHandler(ByVal DocNodes() As Galtarix.Cascade.Project.CscDocNode)
    Public Delegate Sub BenchmarkStartRequestedEventHandler()
    Public Delegate Sub DocumentExtractionRequestedEventHandler(ByVal extractionClass As Galtarix.Cascade.Project.CscClass, ByVal xDocument As Galtarix.Cascade.XDoc.CscXDocument)
    Public Delegate Sub InitRequestedEventHandler(ByRef proj As Galtarix.Cascade.Project.CscProject)

    ''' <summary>The rows of the summary grid: true positives, true negatives, false negatives, false positives.</summary>
    Public Enum SummaryRow
        A
        B
        C
        D
    End Enum

    ''' <summary>The rate columns of the fields grid, in the order of the summary rows.</summary>
    Public Enum FieldsColumns
        A
        B
        C
        D
    End Enum

    ''' <summary>
    ''' Benchmarks every document of the folder and gives the seconds it took.
    ''' </summary>
    Private Function PerformBenchmark() As Integer
        Dim nStart As Integer = Environment.TickCount
        m_clsBenchmarkExt.PerformBenchmark(m_cscXfolder, m_cscXfolder.GetTotalDocumentCount())
        Return (Environment.TickCount - nStart) \ 1000
    End Function

    ''' <summary>
    ''' Sets the data source of the compared summary grid.
    ''' </summary>
    Private WriteOnly Property GridSumCompDataSource() As Object
        Set(ByVal value As Object)
            m_bInitializedSumCompGrid = False
            gridSumComp.DataSource = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the data source of the compared fields grid.
    ''' </summary>
    Private WriteOnly Property GridFieldsCompDataSource() As Object
        Set(ByVal value As Object)
            m_bInitializedFieldsCompGrid = False
            gridFieldsComp.DataSource = value
        End Set
    End Property

    ''' <summary>
    ''' Sizes each column of the grid to its values.
    ''' </summary>
    Private Sub PerformGridAutoResize(ByVal grid As Infragistics.Win.UltraWinGrid.UltraGrid)
        For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In grid.DisplayLayout.Bands(0).Columns
            column.PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.AllRowsInBand)
        Next
    End Sub

    ''' <summary>
    ''' Shows the help page of the tab that is shown: the benchmark or the comparison.
    ''' </summary>
    Public Sub InternalShowHelp()
        Galtarix.ProjectExtension.modMain.ShowHelp(If(utcBenchmark.Tabs(0).Selected, HELP_CONTEXT_ID_TAB_BENCHMARK, HELP_CONTEXT_ID_TAB_COMPARISON))
    End Sub

End Class
