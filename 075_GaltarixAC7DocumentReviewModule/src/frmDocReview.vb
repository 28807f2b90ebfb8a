' Declares the document review main form, which implements the shared IApplication interface,
' along with its toolbar, dock, status bar, timer and review-control fields and the flags and IDs
' that track batch and document state. The constructor builds the controls first and then
' registers the form as the single application object other modules reach through modMain. Dispose
' releases the designer's component container before handing off to the base form.
Imports Galtarix.Shared
Imports Galtarix.DocumentReview
Imports Galtarix.ProjectExtension
Imports Galtarix.Cascade.Project
Imports System.Threading
Imports Galtarix.OEM.XMLCommands
Imports Galtarix.AC7.BatchData

Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.AC7.BatchDef
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports Galtarix.Mailroom.Common
Imports Infragistics.Win.UltraWinToolbars

Partial Public Class frmDocReview
    Inherits System.Windows.Forms.Form
    Implements Galtarix.ProjectExtension.IApplication

    ''' <summary>
    ''' Holds the non-visual components created by the designer so they can be released together
    ''' when the form is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents utmVal As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents Form1_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmDocReview_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDocReview_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDocReview_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDocReview_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents stbDocReview As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents TimerBatchOpen As System.Windows.Forms.Timer
    Friend WithEvents TimerPolling As System.Windows.Forms.Timer
    Friend WithEvents picBackground As System.Windows.Forms.PictureBox
    Friend WithEvents dockVal As Infragistics.Win.UltraWinDock.UltraDockManager
    Friend WithEvents _frmDocReviewUnpinnedTabAreaLeft As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _frmDocReviewUnpinnedTabAreaRight As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _frmDocReviewUnpinnedTabAreaTop As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _frmDocReviewUnpinnedTabAreaBottom As Infragistics.Win.UltraWinDock.UnpinnedTabArea
    Friend WithEvents _frmDocReviewAutoHideControl As Infragistics.Win.UltraWinDock.AutoHideControl
    Friend WithEvents ctlDocReview_Panel As System.Windows.Forms.Panel
    Private Const nCONTEXTID_REJECT As Integer = 4004
    Private m_oBatchSettings As BatchSettings
    Private m_oUserSettings As UserSettings
    Private m_RemainingSeconds As Integer

    Private m_bTerminateOnCloseBatch As Boolean
    ''' <summary>
    ''' The field initializer runs before the constructor body, so localized strings from the
    ''' frmDocReview_lng resources in this form's assembly are available during InitializeComponent
    ''' and everything after it.
    ''' </summary>
    Private m_oResMgr As Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.AC7.DocumentReview.Module.frmDocReview_lng", GetType(frmDocReview).Module.Assembly)
    Private m_bFirstInitGUICall As Boolean = True
    Private m_bDoConsistencyCheck As Boolean = False
    ''' <summary>
    ''' Boolean settings are written and read as the strings "1" and "0", not as True/False.
    ''' </summary>
    Private Const XML_TRUE As String = "1"
    Private Const XML_FALSE As String = "0"
    Private Const FILE_VALIDATIONTOOLBAR As String = "ValidationToolbar"
    Private Const FILE_VALIDATIONTOOLBAR_VERSION As Integer = 10
    Private Const nDlgOnlineLearningContextID As Integer = 4008
    Private m_bOnLoadDocument As Boolean = False
    Friend WithEvents CtlDocumentReview1 As Galtarix.DocumentReview.ctlDocumentReview
    Friend WithEvents TimerStart As System.Windows.Forms.Timer
    Private m_bMailroomValidation As Boolean = False
    Dim m_dViewerZooom As Double
    Private m_bIgnoreToolClicks As Boolean = False
    Private m_bShowBatchContent As Boolean = False
    Private m_sDeletedDocGUID As String = ""
    Private m_sDeletedFolderGUID As String = ""
    Private m_sMergedDocGUID As String = ""
    Private m_sMergedFolderGUID As String = ""
    Private m_sMovedPageFromDocGUID As String = ""
    Private m_bFloatingDoc As Boolean
    Private m_bFloatingInPlace As Boolean
    ''' <summary>
    ''' Declared without New, so the list stays Nothing until some code assigns it.
    ''' </summary>
    Private m_sRejectionNotes As List(Of String)
    Private m_bOnInit As Boolean = True
    Private m_bDebugged As Boolean = False
    Private m_bErrorOccured As Boolean = False
    Private m_bScriptVisible As Boolean = False
    Private m_projCustomHotkeysFile As String = String.Empty
    Private m_localCustomHotkeysFile As String = String.Empty
    Private m_bSuppressMessage As Boolean = False

    ''' <summary>
    ''' Friend rather than Private, so other code in the same assembly can set it.
    ''' </summary>
    Friend m_bSkipInitGUI As Boolean = False
    Private m_blockTimers As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, so any code that reaches the form through this shared
        ' field finds its controls already created.
        Galtarix.ProjectExtension.modMain.oIApplication = Me
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; on the finalizer path
        ' (disposing False) they are skipped, and a form with no designer components leaves
        ' components as Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always called, on both paths, so the base Form releases its own window handle and
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
