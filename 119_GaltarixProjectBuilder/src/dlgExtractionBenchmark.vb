' Shows an extraction benchmark in a window that is hidden rather than destroyed, so one instance
' can be shown again by calling Init. Init restores the saved window position and size, keeps the
' file lists control and the project, and starts the hosted benchmark control with the root folder
' and the class selected in the main form. The hosted control's events are passed on as this
' form's own events. Extraction requests run on the requested class or the project's root class.
' Closing cancels any running benchmark, saves the window geometry and raises Hidden.
#Region "Imports"

Imports System.ComponentModel
Imports Infragistics.Win
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc

#End Region

Friend Class dlgExtractionBenchmark

#Region "Form Events"

    ''' <summary>
    ''' Raised after the window is hidden by the close box or the close button, and when the hosted
    ''' control reports that it was hidden.
    ''' </summary>
    Public Event Hidden()
    Public Event DocumentSelected(ByVal DocIndex As Integer, ByVal DocID As Integer)
    Public Event DisplaySelectionList()
    Public Event HideSelectionList()
    Public Event DisplayDocumentViewer(ByVal DocIndex As Integer, ByVal DocID As Integer)

#End Region


#Region "Member Variables"

    ''' <summary>
    ''' Set in Init and used when selection changes, so Init must run before the hosted control
    ''' raises SelectionChanged.
    ''' </summary>
    Private m_CtlFileLists As ctlFileLists
    ''' <summary>
    ''' Its root class is the fallback for any extraction request that comes without a class.
    ''' </summary>
    Private m_Project As CscProject

#End Region

#Region "Dialog Handling"

    Public Sub Init(ByVal CtlFileLists As ctlFileLists, _
                           ByVal Project As CscProject, _
                           ByVal ParentForm As IDisable, _
                           ByVal benchamrkOption As clsBenchmarkCommon.BenchmarkType)

        ' Restoring the geometry before Show makes the window open at its saved place rather than
        ' moving after it appears.
        LoadDialogRegSettings()

        m_CtlFileLists = CtlFileLists
        m_Project = Project

        Dim lDocIndex As Integer
        Dim aDocs() As ICscXDocInfo
        Dim XDoc As CscXDocument

        Dim alist As List(Of ICscXDocInfo) = New List(Of ICscXDocInfo)()

        For lDocIndex = 0 To m_CtlFileLists.XRootFolder.GetTotalDocumentCount - 1
            alist.Add(DirectCast(m_CtlFileLists.XRootFolder.GetDocInfoByGlobalIndex(lDocIndex), ICscXDocInfo))
        Next

        XDoc = New CscXDocument

        ' The class is read from the main form once here; Start at the user's request reads it
        ' again, so it may differ by then.
        CtlExtractionBenchmark1.Init(m_CtlFileLists.XRootFolder, Project, ParentForm, _
                                     benchamrkOption, pfrmMain.GetSelectedClass)
        Me.Show()

    End Sub


#End Region

#Region "Dialog State Handling"

    Friend Sub InternalShowHelp()
        CtlExtractionBenchmark1.InternalShowHelp()
    End Sub

    ''' <summary>
    ''' Each value is read with the current property as its default, so a missing key leaves that
    ''' property as it is, except WindowState, whose default is 0.
    ''' </summary>
    Private Sub LoadDialogRegSettings()
        ' On Error Resume Next

        Dim ParentKey As String
        Dim ThisKey As String
        ParentKey = Galtarix.ProjectExtension.modMain.oIApplication.RegRoot & "\" & Galtarix.Locator.modInfo.REG_SEC_SETTINGS
        ThisKey = "ExtractionBenchmark"
        Me.Top = CInt(Galtarix.Shared.Registry.Instance.GetUserSettings(ParentKey, ThisKey, "WindowTop", CStr(Me.Top)))
        Me.Left = CInt(Galtarix.Shared.Registry.Instance.GetUserSettings(ParentKey, ThisKey, "WindowLeft", CStr(Me.Left)))
        Me.Height = CInt(Galtarix.Shared.Registry.Instance.GetUserSettings(ParentKey, ThisKey, "WindowHeight", CStr(Me.Height)))
        Me.Width = CInt(Galtarix.Shared.Registry.Instance.GetUserSettings(ParentKey, ThisKey, "WindowWidth", CStr(Me.Width)))
        Me.WindowState = CInt(Galtarix.Shared.Registry.Instance.GetUserSettings(ParentKey, ThisKey, "WindowState", CStr(0)))

        ' A window that is reported as not visible is moved to Normal state at 0,0 so the user can
        ' reach it.
        If (Not Galtarix.Shared.modMain.IsWindowVisible(Me)) Then
            Me.WindowState = FormWindowState.Normal
            Me.Left = 0
            Me.Top = 0
        End If

        ' Only the height is clamped: a saved height of 1200 with a working area of 1040 becomes
        ' 1040, while the width is kept whatever it is.
        If Me.Height > System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height Then
            Me.Height = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
        End If

    End Sub

    ''' <summary>
    ''' Writes the same five keys under the same key path that LoadDialogRegSettings reads, so names
    ''' changed in one place must be changed in the other.
    ''' </summary>
    Private Sub SaveDialogRegSettings()
        ' On Error Resume Next

        Dim ParentKey As String
        Dim ThisKey As String
        ParentKey = Galtarix.ProjectExtension.modMain.oIApplication.RegRoot & "\" & Galtarix.Locator.modInfo.REG_SEC_SETTINGS
        ThisKey = "ExtractionBenchmark"

        Galtarix.Shared.Registry.Instance.SaveUserSettings(ParentKey, ThisKey, "WindowState", CStr(Me.WindowState))
        Galtarix.Shared.Registry.Instance.SaveUserSettings(ParentKey, ThisKey, "WindowTop", CStr(Me.Top))
        Galtarix.Shared.Registry.Instance.SaveUserSettings(ParentKey, ThisKey, "WindowLeft", CStr(Me.Left))
        Galtarix.Shared.Registry.Instance.SaveUserSettings(ParentKey, ThisKey, "WindowHeight", CStr(Me.Height))
        Galtarix.Shared.Registry.Instance.SaveUserSettings(ParentKey, ThisKey, "WindowWidth", CStr(Me.Width))

    End Sub
    
#End Region

#Region "Dialog Event Handling"

    Private Sub dlgExtractionBenchmark_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing

        ' The close is cancelled below, so the form object stays alive and can be shown again.
        Me.Hide()
        ' This flag asks a benchmark that may still be running to stop.
        Me.CtlExtractionBenchmark1.ClsBenchmarkExt.CancelPerformBenchmark = True
        e.Cancel = True
        SaveDialogRegSettings()
        RaiseEvent Hidden()

    End Sub

    ''' <summary>
    ''' Start gets the class that is selected in the main form when the user starts, not the one
    ''' given to Init.
    ''' </summary>
    Private Sub CtlExtractionBenchmark1_BenchmarkStartRequested() Handles CtlExtractionBenchmark1.BenchmarkStartRequested
        CtlExtractionBenchmark1.Start(pfrmMain.GetSelectedClass)
    End Sub

    ''' <summary>
    ''' Each document of the run is extracted here with its class (else with the project class), its pages marked for
    ''' OCR first, so that the benchmark compares what the project extracts with the stored values.
    ''' </summary>
    Private Sub CtlExtractionBenchmark1_DocumentExtractionRequested(ByVal extractionClass As CscClass, ByVal xDocument As CscXDocument) Handles CtlExtractionBenchmark1.DocumentExtractionRequested
        ' A Nothing class falls back to the project's root class.
        Dim oClass As CscClass = If(extractionClass, m_Project.RootClass)
        oClass.MarkPagesForOCR(xDocument)
        oClass.Extract(xDocument)
    End Sub

    Private Sub CtlExtractionBenchmark1_Hidden() Handles CtlExtractionBenchmark1.Hidden
        RaiseEvent Hidden()
    End Sub

    ''' <summary>
    ''' Does the same as the Closing handler, but there is no close to cancel, because only the
    ''' hosted control's button was pressed.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtlExtractionBenchmark1.BtnCloseClicked

        Me.Hide()
        Me.CtlExtractionBenchmark1.ClsBenchmarkExt.CancelPerformBenchmark = True

        SaveDialogRegSettings()
        RaiseEvent Hidden()

    End Sub

    Private Sub CtlExtractionBenchmark1_SelectionChanged(ByVal DocNodes() As CscDocNode) Handles CtlExtractionBenchmark1.SelectionChanged
        ' Passes the documents selected in the benchmark on to the file lists so their selection
        ' matches.
        m_CtlFileLists.CopySelNodesFromExtraction(DocNodes, False)

    End Sub


    Private Sub CtlExtractionBenchmark1_DisplayDocumentViewer(ByVal Docindex As Integer, ByVal DocID As Integer) Handles CtlExtractionBenchmark1.DisplayDocumentViewer
        ' This handler and the next three raise this form's event of the same name with unchanged
        ' arguments.
        RaiseEvent DisplayDocumentViewer(Docindex, DocID)
    End Sub

    Private Sub CtlExtractionBenchmark1_DisplaySelectionList() Handles CtlExtractionBenchmark1.DisplaySelectionList
        RaiseEvent DisplaySelectionList()
    End Sub

    Private Sub CtlExtractionBenchmark1_HideSelectionList() Handles CtlExtractionBenchmark1.HideSelectionList
        RaiseEvent HideSelectionList()
    End Sub

    Private Sub CtlExtractionBenchmark1_DocumentSelected(ByVal DocIndex As Integer, ByVal DocID As Integer) Handles CtlExtractionBenchmark1.DocumentSelected
        RaiseEvent DocumentSelected(DocIndex, DocID)
    End Sub

#End Region

#Region "Windows Form Designer generated code "

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

        ' Pressing Escape clicks the hosted control's close button, so the keyboard takes the same
        ' path as the button.
        Me.CancelButton = Me.CtlExtractionBenchmark1.btnClose
	End Sub

#End Region
End Class
