Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Galtarix.Locator.IApplicationWindow
    Implements Galtarix.ProjectExtension.IApplication
    Implements IDisable

    ''' <summary>
    ''' This is the designer container whose components are released in Dispose.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Left As _
        Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Right As _
        Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Top As _
        Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Bottom As _
        Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents lblHeaderClasses As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Panel_frmMain_Fill As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents PanelMainNonMatrix As System.Windows.Forms.Panel
    Friend WithEvents PanelMainMatrix As System.Windows.Forms.Panel
    Friend WithEvents CtlFileLists As ctlFileLists
    Friend WithEvents CtlClassificationResults As ctlClassificationResults
    Friend WithEvents CtlFieldDef As ctlFieldDef
    Friend WithEvents CtlFolderFieldDef As ctlFolderFieldDef
    Friend WithEvents CtlInstructions As ctlInstructions
    Friend WithEvents PanelNonMatrixUpperHalf As System.Windows.Forms.Panel
    Friend WithEvents CtlResultMatrix As ctlResultMatrix
    Friend WithEvents labelSystemColor As System.Windows.Forms.Label
    Friend WithEvents lblHeaderResultMatrix As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel_Left As System.Windows.Forms.Panel
    Friend WithEvents Panel_ClassTree As System.Windows.Forms.Panel
    Friend WithEvents Panel_Filelist As System.Windows.Forms.Panel
    Friend WithEvents Panel_Filelist_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents Panel_LblProject As System.Windows.Forms.Panel
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents CtlValidationRules As Galtarix.ProjectExtension.ctlValidationRules
    Friend WithEvents _Panel_Filelist_Toolbars_Dock_Area_Top As _
        Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel_Filelist_Toolbars_Dock_Area_Bottom As _
        Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel_Filelist_Toolbars_Dock_Area_Left As _
        Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _Panel_Filelist_Toolbars_Dock_Area_Right As _
        Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents PanelNonMatrixLowerHalf As System.Windows.Forms.Panel
    Friend WithEvents _PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Left As _
        Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Right As _
        Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Top As _
        Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _PanelNonMatrixLowerHalf_Toolbars_Dock_Area_Bottom As _
        Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents utmFileList As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents utmMain As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents utmMode As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents Panel_ExplorerBar As System.Windows.Forms.Panel
    Friend WithEvents UltraExplorerBar1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
    Friend WithEvents UltraExplorerBarContainerControl1 As _
        Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents UltraExplorerBarContainerControl2 As _
        Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl
    Friend WithEvents CtlProjectExBar As ctlProjectExBar
    Friend WithEvents CtlInvoiceExBar As ctlInvoiceExBar
    Friend WithEvents SplitContainerClasses As System.Windows.Forms.SplitContainer
    Friend WithEvents imgListExBar As System.Windows.Forms.ImageList
    Friend WithEvents ClassTree As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents CtlFieldView As ctlFieldView
    Friend WithEvents FolderTree As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents CtlFolderValidationRules As Galtarix.ProjectExtension.ctlFolderValidationRules
    Friend WithEvents CtlDocumentReviewRules As Galtarix.ProjectExtension.ctlDocumentReviewRules
    Friend WithEvents CtlDocReviewFolderRules As Galtarix.ProjectExtension.ctlDocReviewFolderRules

    ''' <summary>
    ''' These two values are the standard Windows clipboard format numbers: 1 is plain text
    ''' (CF_TEXT) and 15 is a dropped file list (CF_HDROP). They must keep these exact values to
    ''' match what the clipboard and drag-and-drop calls report.
    ''' </summary>
    Private Const vbCFText As Integer = 1
    Private Const vbCFFiles As Integer = 15

    Public CancelAction As Boolean

    Private m_ProjectLockFile As System.IO.FileStream
    Private m_ProjectFilename As String
    Private m_ProjectBasePath As String
    Private m_bProjectReadonly As Boolean = False
    Private m_ProjModified As Boolean
    Private m_ReferenceFDS As Galtarix.Cascade.Project.CscFileDocSet
    Private m_SelectedClass As Galtarix.Cascade.Project.CscClass
    Private m_SelectedFolderDef As Galtarix.Cascade.Project.CscFolderDef
    Private m_ActiveTrainingClass As Galtarix.Cascade.Project.CscClass
    Private m_oInstructionClassifier As Galtarix.Cascade.AFC.CscInstructionClassifier
    Private m_bOnLoadProject As Boolean = False
    Private m_bErrorInProjectLoad As Boolean = False
    Private m_NewProjCount As Integer = 0
    Private m_nPaintCount As Integer = 0
    ''' <summary>
    ''' The application starts in mailroom mode, and the tree starts out showing classes.
    ''' </summary>
    Private m_ApplicationMode As frmMain.ApplicationMode = frmMain.ApplicationMode.AppModeMailroom
    Private m_TreeMode As frmMain.TreeMode = frmMain.TreeMode.TreeModeClass
    Private m_OrgScriptExecutionMode As Galtarix.Cascade.Project.CscScriptExecutionMode
    Private m_OrgScriptExecutionInstance As Integer
    Private m_sScriptPropEvent As String
    ''' <summary>
    ''' This is the name of the script event that is looked up when the application initializes
    ''' the project script.
    ''' </summary>
    Private Const m_sAPPINITIALIZESCRIPT As String = "Application_InitializeScript"
    ''' <summary>
    ''' A VB array is declared by its upper bound, so this holds 257 colors, indexed 0 to 256.
    ''' </summary>
    Private m_Cols(256) As System.Drawing.Color
    Private m_ProjOptions As clsProjOptions
    Private m_ViewOptions As Collection
    Private m_ViewCount As Integer
    Private m_bIgnoreToolEvents As Boolean
    Private m_bAddClass As Boolean
    Private m_bAddFolder As Boolean
    Private m_bSkipSelectFilelist As Boolean = False
    Private m_bEscapePressed As Boolean = False
    Private m_bReadPasswordCanceled As Boolean = False
    ''' <summary>
    ''' Each recent-item array holds 11 entries, indexed 0 to 10, because the declared number is
    ''' the upper bound and not a count. The four arrays are declared with the same bound, so
    ''' one index can cover all of them.
    ''' </summary>
    Private m_RecentProjects(10) As String
    Private m_RecProjMenuPrefix(10) As String
    Private m_RecentTestFolder(10) As clsTestFolder
    Private m_RecentRefSet(10) As clsTestFolder

    ''' <summary>
    ''' These are the event-info tags that tell training activity apart from classification
    ''' activity.
    ''' </summary>
    Private Const EVENTINFO_TRAINING As String = "Training"
    Private Const EVENTINFO_CLASSIFY As String = "Classify"
    Private Const TABLE_SAMPLE_PREFIX As String = "Table_"

    Private Const MENUKEY_MODE_CLASSIFICATION_DESIGN As String = "ShowClassificationDesign"
    Private Const MENUKEY_MODE_EXTRACTION_DESIGN As String = "ShowExtractionDesign"
    Private Const MENUKEY_MODE_CLASSIFICATION_RESULT As String = "ShowClassificationResults"
    Private Const MENUKEY_MODE_EXTRACTION_RESULT As String = "ShowExtractionResults"
    Private Const MENUKEY_MODE_RESULT_MATRIX As String = "ShowMatrix"
    Private Const MENUKEY_MODE_VALIDATION_RULES As String = "ShowValidationRules"
    Private Const MENUKEY_MODE_DOCUMENTREVIEW_RULES As String = "ShowDocumentReviewRules"

    Private Const COL_PROJECT As Short = 0
    Private Const COL_SCRIPT As Short = 1
    ''' <summary>
    ''' COL_VALFORM_CLASS and COL_VALFORM_FOLDER share index 2, and COL_FOLDER shares index 0
    ''' with COL_PROJECT. Column numbers are looked up per tree, so changing one of these values
    ''' moves the column in both the class tree and the folder tree.
    ''' </summary>
    Private Const COL_VALFORM_CLASS As Integer = 2
    Private Const COL_VALFORM_FOLDER As Integer = 2
    Private Const COL_NOLEARNDOCS As Short = 3
    Private Const COL_DEFFIELDS As Short = 4
    Private Const COL_FIELDCOUNT As Short = 5
    Private Const COL_CLASSID As Short = 6
    Private Const COL_COUNT As Short = 7
    Private Const COL_DFLT_WIDTH As Integer = 80
    Private Const COL_FOLDER As Short = 0
    ''' <summary>
    ''' This holds 8 widths, indexed 0 to 7. That makes COL_COUNT (7) a valid index, so one slot
    ''' exists for every column constant from COL_PROJECT to COL_COUNT.
    ''' </summary>
    Private COL_Width(7) As Integer

    ''' <summary>
    ''' These are index values used to pick a file list: the test folder, the training set or
    ''' the current selection.
    ''' </summary>
    Private Const FILELIST_TESTFOLDER As Integer = 0
    Private Const FILELIST_TRAINSET As Integer = 1
    Private Const FILELIST_SELECTION As Integer = 2

    ''' <summary>
    ''' These are the default on/off settings for the optional tree columns. They line up with
    ''' the COL_ constants of the same names.
    ''' </summary>
    Private Const DFLT_COL_SCRIPT As Boolean = True
    Private Const DFLT_COL_VALFORM As Boolean = True
    Private Const DFLT_COL_NOLEARNDOCS As Boolean = True
    Private Const DFLT_COL_DEFFIELDS As Boolean = False
    Private Const DFLT_COL_FIELDCOUNT As Boolean = False
    Private Const DFLT_COL_CLASSID As Boolean = False

    ''' <summary>
    ''' These are the tool keys for the two copy sources: copying from a class or from an
    ''' instance.
    ''' </summary>
    Private Const TOOLKEY_CLASS As String = "CopyFromClass"
    Private Const TOOLKEY_INSTANCE As String = "CopyFromInstance"

    Private m_AddToTrainSetFilenames() As String
    Private m_DropClassId As Integer
    Private m_CurrentCutClass As String
    Private m_CurrentAddClass As String
    Private m_CurrentAddFolder As String
    Private m_oClusterOptions As clsImageClusterOptions
    Private m_MainAreaMode As frmMain.eMainAreaModes
    Private m_PrevMainAreaMode As frmMain.eMainAreaModes
    Private m_NonMatrixAreaMode As frmMain.eMainAreaModes
    Private m_destExceptionItem As Galtarix.Cascade.Project.CscResultMatrixException
    Private m_oCurrentDocNode As Galtarix.Cascade.Project.CscDocNode
    Private m_bOCRRequired As Boolean = False
    Private m_DRMenuCustomization As Galtarix.Shared.MenuCustomization
    Private m_ClassIndex As Integer
    Private m_bColorsInitialized As Boolean
    Private m_bDuringFormLoad As Boolean
    Private m_bLayoutInitialized As Boolean = False
    Private m_LearnsetPaths() As String
    Private m_LearnsetFDS As Collection
    Private m_LastTSPath As String
    Private m_MinConf As Double
    Private m_MinDist As Double
    Private m_IgnoreDocInBaseDirCount As Integer = 0
    Private m_ViewOpt As clsViewOptions = Nothing
    Private m_bRenamed As Boolean = True
    Private m_OldHeight As Integer = 0

    ''' <summary>
    ''' This is a direct Win32 call into user32. The handle it returns is typed as Integer here.
    ''' </summary>
    Declare Function GetActiveWindow Lib "user32" () As Integer

    ''' <summary>
    ''' m_bDuringFormLoad is set before InitializeComponent, so any event handler that fires
    ''' while the designer code builds and fills the controls can tell that the form is still
    ''' loading. ColorizeStuff runs only after InitializeComponent because it needs the controls
    ''' to exist. The form is handed to the extension module as its IApplication last, so that
    ''' code never sees a half-built window.
    ''' </summary>
    Public Sub New()
        m_bDuringFormLoad = True
        InitializeComponent()
        ColorizeStuff()
        ' The extension's dialogs (and the script events dialog) keep their settings under the designer's key.
        Galtarix.ProjectExtension.modMain.RegRoot = RegRoot
        Galtarix.ProjectExtension.modMain.oIApplication = Me
    End Sub

    ''' <summary>
    ''' The components container is Nothing when the designer created no components, which is
    ''' why it is tested first. The base Dispose is always called so the form's own handles are
    ''' released whatever the value of disposing.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
