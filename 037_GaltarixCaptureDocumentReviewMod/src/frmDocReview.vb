#Region "Imports"

Imports Galtarix.Capture.Modules
Imports Galtarix.Capture.Modules.Ui
Imports Galtarix.DocumentReview

#End Region

Partial Public Class frmDocReview
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

    Public Sub New()
        ' The base constructor runs first, so the form exists before its child controls are
        ' created and added.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call. When disposing is
        ' False the finalizer is running, and those objects may already be gone.
        If disposing Then
            ' This guard keeps Dispose from failing if the component container was never
            ' created.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base form must be disposed in both cases, so this call stays outside the If
        ' block.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every WithEvents field below stays Nothing until InitializeComponent runs, so no handler
    ''' or method that uses them may run before it.
    ''' </summary>
    Friend WithEvents utmVal As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents Form1_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmDocReview_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDocReview_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDocReview_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmDocReview_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents stbDocReview As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents TimerStart As System.Windows.Forms.Timer
    Friend WithEvents picBackground As System.Windows.Forms.PictureBox

#End Region

#Region "Fields"

    Const ContextIDReject As Integer = 4004
    Private Const FileDocreviewToolbar As String = "DocReviewToolbar"
    Private Const FileDocreviewToolbarVersion As Integer = 4
    Private _batchSettings As Galtarix.DocumentReview.BatchSettings
    Private _userSettings As Galtarix.DocumentReview.UserSettings
    Private _toolbarChanged As Boolean = False
    Private _doConsistencyCheck As Boolean = False
    '
    ' GUID of the current activity entry for a deleted document
    '
    Private _deletedDocGUID As String = ""
    '
    ' GUID of the current activity entry for a merged document
    '
    Private _mergedDocGUID As String = ""
    '
    ' GUID of the current activity entry for the document a page
    ' was moved from
    '
    Private _movedPageFromDocGUID As String = ""
    '
    ' Rejection notes of the last reject
    '
    Private _rejectionNotes As List(Of String)
    '
    ' Salutation for the current rejection
    '
    Private _rejectionReason As String = String.Empty
    '
    ' Current state
    '
    Private _debugged As Boolean = False
    Private _errorOccured As Boolean = False
    Private _scriptVisible As Boolean = False
    Private _customMenus As Galtarix.Shared.MenuCustomization = Nothing
    Private _projCustomHotkeysFile As String = String.Empty
    Private _localCustomHotkeysFile As String = String.Empty

    '
    ' Flag to determine if we should skip over the mark operations in InitGUI.
    '
    Private _initMarkMode As Boolean
    Friend WithEvents ctlDocReview_Panel As System.Windows.Forms.Panel
    Friend WithEvents CtlDocumentReview1 As Galtarix.DocumentReview.ctlDocumentReview

    '
    ' Flag to determine if we skipped over the InitGUI where the main UI is updated.
    '
    Private _skipInitGUI As Boolean = False

    '
    ' Flag to determine if the first InitGUI call resumes from a skipped call.
    '
    Private _firstInitGUICall As Boolean = True

#End Region

End Class
