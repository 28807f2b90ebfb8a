' Declares the state, column layout and outgoing events of a Windows Forms user control that hosts
' four AxMpsTreeGrid lists (Trainset, Selection, Extraction, NewSamples), a header label, and a
' toolbar manager docked on PanelMain through four dock areas. The constructor first lets
' InitializeComponent create every designer control, then restyles the header label, then creates
' the resource manager and localizes the controls, so each step finds what it needs already built.
' The private fields carry shared state such as the project, the current selection, the view mode
' and the sort settings. Dispose releases the designer container before handing off to the base
' control.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Memphis.Viewer
Imports System.IO
Imports Galtarix.Cascade.Project
Imports Microsoft.Win32
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.AFC
Imports Galtarix.Cascade.Image
Imports Galtarix.ProjectExtension
Imports System.Data.SqlClient
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.Mailroom.Common
Imports System.ComponentModel

#Region "ctlFileLists"
Partial Friend Class ctlFileLists
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events with Handles clauses;
    ''' InitializeComponent assigns them, so they are Nothing until the constructor has called it.
    ''' </summary>
    Friend WithEvents Tree_Trainset As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents Tree_Selection As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents lblHeader As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents utmFileLists As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelMain_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Public WithEvents picFileUnknown As System.Windows.Forms.PictureBox
    Public WithEvents picClass As System.Windows.Forms.PictureBox
    Public WithEvents picFile As System.Windows.Forms.PictureBox
    Public WithEvents picImageFile As System.Windows.Forms.PictureBox
    Friend WithEvents picClassified As System.Windows.Forms.PictureBox
    Friend WithEvents Tree_Extraction As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents picInvoice As System.Windows.Forms.PictureBox
    Friend WithEvents picInvoiceError As System.Windows.Forms.PictureBox
    Friend WithEvents Tree_NewSamples As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents picTrained As System.Windows.Forms.PictureBox

    Friend WithEvents picErrorAndInConflict As System.Windows.Forms.PictureBox
    Friend WithEvents picInConflict As System.Windows.Forms.PictureBox

    Private m_oResMgr As System.Resources.ResourceManager

    ''' <summary>
    ''' Holds the value of the Windows clipboard text format.
    ''' </summary>
    Const vbCFText As Integer = 1

    Private m_sScriptPropEvent As String = ""
    Private m_ViewOptions As Collection
    Private m_SelViewIndex As Integer
    Private m_oProject As CscProject
    Private m_SelListMode As eSelectionSource
    Private m_oClass As Galtarix.Cascade.Project.CscClass
    Private m_CurrentFileList As modMain.DocViewerSource
    ''' <summary>
    ''' Flags that start False and record whether the training set and the extraction training set
    ''' have been loaded.
    ''' </summary>
    Private m_bTrainsetLoaded As Boolean
    Private m_bExtractionTrainingsetLoaded As Boolean

    Private m_bNoRecentTestFolder As Boolean

    ''' <summary>
    ''' Starts at zero when the control is built.
    ''' </summary>
    Private m_nPaintCount As Integer = 0

    Private m_ViewMapping As List(Of Integer)

    Private m_bAllowInvoiceFeatures As Boolean
    Private m_FieldLocatorMapping As Dictionary(Of String, String)

    ''' <summary>
    ''' Both dictionaries are created at declaration, so they exist before the constructor body runs
    ''' and never need a Nothing check on first use.
    ''' </summary>
    Private m_ConflictFileListMapping As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
    Private m_SeparateTooltips As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)

    'references to doc nodes of selected items
    Private m_SelNodeList() As CscDocNode
    Private m_SelNodesClustered As List(Of CscDocNode)
    Private m_bSelectionIsTrainingSet As Boolean
    Private m_SelectionSourceClassId As Integer
    Private m_SelectedSelectedViewIndex As Integer

    Private m_CurrentTestFolder As clsTestFolder

    ''' <summary>
    ''' Created empty at declaration, so items can be added without first creating the list.
    ''' </summary>
    Private m_sXDocumentsToDelete As List(Of String) = New List(Of String)

    Private m_TrainList As List(Of CscDocNode)

    Private m_ExtractionTrainingFDS As CscFileDocSet


    Private m_SelectedFolderName As String

    ''' <summary>
    ''' Both flags default to False, so the events and caret changes they guard run normally until
    ''' code sets them.
    ''' </summary>
    Private m_bSkipExcludeFolderEvent As Boolean = False
    Private m_bSkipCaretChange As Boolean = False

    Private m_ViewMode As eViewMode

    Private m_bViewModeUpdate As Boolean = False

    Private m_FieldChooser As FieldChooser = FieldChooser.Create(Nothing, m_oResMgr)

    'Dialog filter Options
    Private m_NewSamplesInfo As String = ""
    Private m_oFilterOptionsGeneric As TrainDocFilterOptions
    Private m_oFilterOptionsSpecific As TrainDocFilterOptions
    Private m_oTrainDocs As List(Of Galtarix.Mailroom.NewSamples.TrainDoc)
    Private m_oTrainDocNodes As List(Of CscDocNode)
    Private m_oNewSamplesDB As NewSamplesDatabase


    Private m_bDisplaySpecificSamples As Boolean
    ''' <summary>
    ''' Column indexes into the NewSamples tree, 0 through 9, one per column.
    ''' </summary>
    Private Const COL_NEWSAMPLES_FILENAME As Integer = 0
    Private Const COL_NEWSAMPLES_TRAINCLS As Integer = 1
    Private Const COL_NEWSAMPLES_TRAINEXTR As Integer = 2
    Private Const COL_NEWSAMPLES_COMMENT As Integer = 3
    Private Const COL_NEWSAMPLES_NTUSERNAME As Integer = 4
    Private Const COL_NEWSAMPLES_NTSTATION As Integer = 5
    Private Const COL_NEWSAMPLES_BATCHCLASSNAME = 6
    Private Const COL_NEWSAMPLES_BATCHNAME = 7
    Private Const COL_NEWSAMPLES_GROUPVALUE = 8
    Private Const COL_NEWSAMPLES_PAGECOUNT = 9
    ''' <summary>
    ''' Fixed name strings kept as constants so every use refers to the same text.
    ''' </summary>
    Private Const TOOLNAME_PERFORMOCRWITH As String = "PerformOcrWith"
    Private Const TOOLNAME_PERFORMOCRRECWITH As String = "PerformOcrRecWith"


    Private Const HELPCONTEXTID_DlgFilterOptions As Integer = 16

    ''' <summary>
    ''' Maps a column index to its sort type; it starts empty and has no entry for a column until
    ''' one is added.
    ''' </summary>
    Private m_ColSortTypeMap As Dictionary(Of Integer, SortTypeConstants) = New Dictionary(Of Integer, SortTypeConstants)
    Private m_SortDownImage As System.Drawing.Image = Nothing
    Private m_SortUpImage As System.Drawing.Image = Nothing
    ''' <summary>
    ''' Defaults to 0, the same index as COL_FILE, so the file column is the initial sort column.
    ''' </summary>
    Private m_SortColumnIndex As Short = 0
    Private m_bBatchViewSet As Boolean = False
    Private m_rootFolderInitialDocsCount As Int32 = 0

    ''' <summary>
    ''' Column indexes for the file lists; no constant is declared here for index 3.
    ''' </summary>
    Private Const COL_FILE As Short = 0
    Private Const COL_CLASS As Short = 1
    Private Const COL_CONFIDENCE As Short = 2
    Private Const COL_CONFLICTS As Short = 4
    Private Const COL_VALERROR As Short = 5

    ''' <summary>
    ''' Events through which the control notifies whatever hosts it; each has its own delegate type.
    ''' </summary>
    Public Event CreateClassAndTableLocator As CreateClassAndTableLocatorEventHandler
    Public Event UpdateStatusBarPanel2 As UpdateStatusBarPanel2EventHandler
    Public Event DisplayClassName As DisplayClassNameEventHandler
    Public Event NewViewSelected As NewViewSelectedEventHandler
    Public Event DisplayDocNode As DisplayDocNodeEventHandler
    Public Event DisplayDocNodePage As DisplayDocNodePageEventHandler
    Public Event ReadDocNode As ReadDocNodeEventHandler
    Public Event DocViewerSourceChanged As DocViewerSourceChangedEventHandler
    Public Event DocNodeCaretChanged As DocNodeCaretChangedEventHandler
    Public Event UnloadPDF As UnloadPDFEventHandler
    Public Event DocNodeCaretChangedToFolder As DocNodeCaretChangedToFolderEventHandler
    Public Event DocNodePageCaretChanged As DocNodePageCaretChangedEventHandler
    Public Event ShowOpenTestFolder As ShowOpenTestFolderEventHandler
    Public Event LearnSetChanged As LearnSetChangedEventHandler
    Public Event LearnSetModified As LearnSetModifiedEventHandler
    Public Event EditExtractionTrainingDocument As EditExtractionTrainingDocumentEventHandler
    Public Event EditNewSamplesDocument As EditNewSamplesDocumentEventHandler
    Public Event ProjectChanged As ProjectChangedEventHandler
    Public Event ExtractionSampleDocCountChanged As ExtractionSampleDocCountChangedEventHandler
    Public Event PerformAutoFoldering As PerformAutoFolderingEventHandler

    Private m_oInternalDoc_NotClassified As Object
    Private m_oInternalDoc_Classified As Object

    ''' <summary>
    ''' Order matters: lblHeader exists only after InitializeComponent, and localization comes last
    ''' so that the controls and m_oResMgr are all set when it runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        modColorLabel.RefreshUltraLabel(lblHeader)
        ' Looks up the "ctlFileLists_lng" resources in the assembly that contains frmMain, so they
        ' are found there rather than through this control's own type.
        m_oResMgr = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.ctlFileLists_lng", GetType(frmMain).Module.Assembly)
        ' Runs only after m_oResMgr has been assigned on the line above.
        LocalizeControls()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Releases the designer components only for an explicit Dispose, not when called from
        ' finalization, and only if the container was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not components existed, so the base control always gets to release its
        ' own window resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
#End Region
