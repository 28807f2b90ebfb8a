' Part of the main form that restores and saves the window geometry in per-user registry settings,
' places the document viewer from stored bounds, and exposes the project path, read-only flag and
' selected class to other code. The ProjectFilename setter also derives ProjectBasePath, so the
' base path is only filled in after a filename has been assigned. SetSelectedClassID copies the
' current class selection into m_DropClassId. Option Strict Off lets the registry strings be
' assigned directly to integer and enum properties.
Option Strict Off
Option Explicit On

Imports Galtarix.Locator
Imports Galtarix.ProjectExtension
Imports Galtarix.Licensing
Imports Galtarix.Shared
Imports Galtarix.Validation
Imports Galtarix.Verification

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements IDisable, IApplicationWindow, IApplication

#Region "Controls"

#End Region

#Region "Constants"
#End Region

#Region "Types"
#End Region

#Region "Variables"
    Private WithEvents m_Project As Galtarix.Cascade.Project.CscProject
    Private WithEvents m_oResultForm As frmResult


    Private WithEvents m_FDSEvent As Galtarix.Cascade.Project.CscFileDocSet
    Private WithEvents m_Script As frmScript
    Private WithEvents m_DocViewer As frmDocView
    Private WithEvents m_ViewerControl As Locator.IViewerControl
    Private WithEvents m_SepViewer As frmSeparationViewer
    Private WithEvents m_SepBenchmark As frmSeparationBenchmark

    Private WithEvents m_ValidateFolder As Galtarix.Validation.frmValidateFolder

    Private WithEvents m_VerifyFolder As Galtarix.Verification.frmVerifyFolder

    'Moved from local variable in method to member
    Private WithEvents m_oDlgEditDocument As dlgEditDocument

    'Fields for case 6473
    Private WithEvents m_DlgExtractionBenchmark As dlgExtractionBenchmark

#End Region

#Region "Properties"

    Private WithEvents m_oDlgScriptEvents As dlgScriptEvents


    Public ReadOnly Property ProjectBasePath() As String
        Get
            Return m_ProjectBasePath
        End Get
    End Property

    Public Function GetClassNameById(ByVal ClassId As Integer) As String
        Try
            Dim oClass As Galtarix.Cascade.Project.CscClass

            ' Whether ClassByID throws or returns Nothing, control falls through to the
            ' empty-string return, so callers cannot tell an unknown id from a failure.
            oClass = m_Project.ClassByID(ClassId)
            If oClass Is Nothing = False Then
                Return oClass.Name
            End If
        Catch ex As Exception
            ' nothing
        End Try
        Return ""
    End Function

    Friend Property ProjectFilename() As String
        Get
            Return m_ProjectFilename
        End Get

        Set(ByVal Value As String)
            m_ProjectFilename = Value
            ' The base path is everything before the last backslash, e.g. "C:\Proj\a.prj" gives
            ' "C:\Proj"; a value with no backslash gives a negative length, which Mid$ rejects
            ' with an exception.
            m_ProjectBasePath = Mid$(Value, 1, InStrRev(Value, "\") - 1)

        End Set
    End Property

    Friend Property ProjectReadonly() As Boolean
        Get
            Return m_bProjectReadonly
        End Get

        Set(ByVal Value As Boolean)
            m_bProjectReadonly = Value
        End Set
    End Property

#End Region


#Region "Methods"

    Friend WriteOnly Property AddToTrainSetFilenames() As String()
        Set(ByVal strValue As String())
            m_AddToTrainSetFilenames = strValue
        End Set
    End Property

    'Replace drag and drop
    Friend Function SetSelectedClassID() As Boolean
        ' With no class selected, m_DropClassId keeps its previous value.
        If m_SelectedClass Is Nothing Then
            Return False
        End If
        m_DropClassId = m_SelectedClass.ClassID
        Return True

    End Function

    Friend Function GetSelectedClass() As Galtarix.Cascade.Project.CscClass
        Return m_SelectedClass
    End Function

    'Button learnset
    Friend Sub TrainFilelistForExtraction(ByVal bWithoutEditDlg As Boolean)

        ' The first argument is fixed to True and bWithoutEditDlg is passed through unchanged.
        DropFileToExtractionLearnset(True, bWithoutEditDlg)

    End Sub

    Private Sub InitializeApplicationSettings()
        ' A missing or non-numeric registry value makes its assignment fail and be skipped, so
        ' that property keeps its designer value.
        On Error Resume Next
        Infragistics.Win.UIElementDrawParams.CheckBoxGlyphInfo = Infragistics.Win.UIElementDrawParams.Office2007CheckBoxGlyphInfo
        Infragistics.Win.UIElementDrawParams.RadioButtonGlyphInfo = Infragistics.Win.UIElementDrawParams.Office2007RadioButtonGlyphInfo
        ' The current value is the default, so a first run keeps the designer geometry.
        Me.Top = Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "WindowTop", Me.Top.ToString())
        Me.Left = Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "WindowLeft", Me.Left.ToString())
        Me.Height = Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "WindowHeight", Me.Height.ToString())
        Me.Width = Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "WindowWidth", Me.Width.ToString())
        ' The default is Maximized, stored as the text of its integer value.
        Me.WindowState = Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "WindowState", CInt(System.Windows.Forms.FormWindowState.Maximized).ToString())
        ' When IsWindowVisible reports False for the restored geometry, the form is moved to 0,0
        ' and maximized.
        If IsWindowVisible(Me) = False Then
            'reset to 0 0
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            ' Left and Top are set while the state is Normal, and only then is the form maximized
            ' again.
            Me.Left = 0
            Me.Top = 0
            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        End If
    End Sub

    Private Sub SaveApplicationSettings()
        On Error Resume Next
        ' These are the keys InitializeApplicationSettings reads back, and registry errors are
        ' ignored.
        Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "WindowState", CStr(Me.WindowState))
        Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "WindowTop", Me.Top)
        Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "WindowLeft", Me.Left)
        Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "WindowHeight", Me.Height)
        Registry.Instance.SaveUserSettings(REG_ROOT, REG_SEC_SETTINGS, "WindowWidth", Me.Width)
    End Sub

    Private Sub InitializeDocViewer()
        ' The defaults are 500 by 400 at (100, 100); these CInt calls are not under On Error, so a
        ' non-numeric stored value raises an exception to the caller.
        Dim cy As Integer = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "DocViewer.Height", "400"))
        Dim cx As Integer = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "DocViewer.Width", "500"))
        Dim nTop As Integer = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "DocViewer.Top", "100"))
        Dim nLeft As Integer = CInt(Registry.Instance.GetUserSettings(REG_ROOT, REG_SEC_SETTINGS, "DocViewer.Left", "100"))

        ' m_DocViewer must already exist, and its bounds are set before the visibility check so
        ' that check sees the restored position.
        m_DocViewer.SetTheBounds(nLeft, nTop, cx, cy)
        MakeSureWindowIsVisible(m_DocViewer)

    End Sub

#End Region

End Class
