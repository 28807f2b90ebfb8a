Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Capture.Modules
Imports Galtarix.Capture.Modules.Ui
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.ClientLogic
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' The validation window over 088's batch management: it opens batches (by polling, from the batch-open window or
''' the one batch it was started for), shows the batch's documents one at a time in 132's validation, where the user
''' confirms the fields, and closes, suspends or leaves the batch. A batch whose documents are all valid is closed to
''' the next module; one that still holds an invalid document is suspended back to the queue.
''' </summary>
Partial Public Class frmValidation

    Private Const RegRoot As String = "SOFTWARE\Galtarix\Transformation\4.0"

    Private WithEvents _batchManagement As BatchManagement
    Private ReadOnly _batchId As Integer
    Private _project As CscProject
    Private _document As CscXDocument
    Private _documentIndex As Integer = -1

    Friend Sub New(ByVal batchManagement As BatchManagement, ByVal batchId As Integer)
        InitializeComponent()
        _batchManagement = batchManagement
        _batchId = batchId
        _batchManagement.SetBatchSettings(New BatchSettingsBase(RegRoot, "Validation"))
        CType(utmVal.Tools("BatchContent"), StateButtonTool).Checked = True
    End Sub

    Private Sub frmValidation_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Localize()
        Text = m_IOEM.MsgBoxTitle
        _batchManagement.Start(_batchId)
    End Sub

    ''' <summary>An open batch is closed first; the window stays when that is cancelled.</summary>
    Private Sub frmValidation_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If _batchManagement.ActiveBatch IsNot Nothing AndAlso Not _batchManagement.CloseBatch(False) Then
            e.Cancel = True
            Return
        End If
        _batchManagement.StopTimers()
    End Sub

    Private Sub utmVal_ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs) Handles utmVal.ToolClick
        Select Case e.Tool.Key
            Case "OpenBatch" : _batchManagement.OpenBatch()
            Case "CloseBatch" : _batchManagement.CloseBatch()
            Case "SuspendBatch" : _batchManagement.SuspendBatch(False)
            Case "Exit" : Close()
            Case "FirstDocument" : ShowDocument(0)
            Case "PreviousDocument" : ShowDocument(_documentIndex - 1)
            Case "NextDocument" : ShowDocument(_documentIndex + 1)
            Case "LastDocument" : ShowDocument(lstBatch.Items.Count - 1)
            Case "PreviousPage" : CtlValidation1.DisplayPreviousPage()
            Case "NextPage" : CtlValidation1.DisplayNextPage()
            Case "NextInvalidField" : CtlValidation1.FocusFirstField(True, 0)
            Case "BatchContent" : CType(dockVal.PaneFromKey("Batch"), DockableControlPane).Closed = Not CType(e.Tool, StateButtonTool).Checked
            Case "About" : m_IOEM.ShowAbout(Me)
        End Select
    End Sub

    Private Sub lstBatch_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstBatch.SelectedIndexChanged
        If lstBatch.SelectedIndex <> _documentIndex Then ShowDocument(lstBatch.SelectedIndex)
    End Sub

#Region "Documents"

    ''' <summary>Shows a document of the batch (by its index in the batch) for validation; the document left is saved.</summary>
    Private Sub ShowDocument(ByVal index As Integer)
        If _batchManagement.ActiveBatch Is Nothing OrElse index < 0 OrElse index >= lstBatch.Items.Count Then Return
        SaveDocument()
        _documentIndex = index
        _document = _batchManagement.ActiveBatch.XRootFolder.GetDocInfoByGlobalIndex(index).XDocument
        CtlValidation1.ValidateDoc(_project.ClassByName(_document.ExtractionClass), _document)
        CtlValidation1.FocusFirstField(Not _document.Valid, 0)
        lstBatch.SelectedIndex = index
    End Sub

    Private Sub SaveDocument()
        If _document IsNot Nothing AndAlso CtlValidation1.Modified Then _document.Save()
    End Sub

    ''' <summary>The document shown is valid: the next invalid one is shown; with none left the batch may be closed.</summary>
    Private Sub CtlValidation1_DocumentValid() Handles CtlValidation1.DocumentValid
        SaveDocument()
        Dim folder As CscXFolder = _batchManagement.ActiveBatch.XRootFolder
        For n As Integer = 1 To lstBatch.Items.Count
            Dim index As Integer = (_documentIndex + n) Mod lstBatch.Items.Count
            If Not folder.GetDocInfoByGlobalIndex(index).XDocument.Valid Then
                ShowDocument(index)
                Return
            End If
        Next
        If MessageBox.Show(My.Resources.frmValidation_lng.Msg_AllDocsValidCloseBatch, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _batchManagement.CloseBatch()
        End If
    End Sub

#End Region

#Region "Batch management"

    Private Sub _batchManagement_OnLoadProject(ByVal sender As Object, ByVal e As BatchManagement.OnLoadProjectEventArgs) Handles _batchManagement.OnLoadProject
        Dim batch As MailroomBatch = _batchManagement.ActiveBatch
        e.CscProject = [Global].LoadProject(CscLoadOptions.cscLoadUnused, batch.ProjectPath(batch.CustomPublishedDataFolder()), e.ErrMessage)
        e.SuccessLoading = e.CscProject IsNot Nothing
        If Not e.SuccessLoading Then Return
        _project = e.CscProject
        batch.InitProject(_project)
        CtlValidation1.InitForInstance(_project, -1)
    End Sub

    Private Sub _batchManagement_BatchOpened(ByVal sender As Object, ByVal e As EventArgs) Handles _batchManagement.BatchOpened
        Dim folder As CscXFolder = _batchManagement.ActiveBatch.XRootFolder
        For i As Integer = 0 To folder.GetTotalDocumentCount() - 1
            lstBatch.Items.Add(String.Format("{0} {1}", i + 1, folder.GetDocInfoByGlobalIndex(i).ExtractionClass))
        Next
        ShowDocument(0)
    End Sub

    ''' <summary>A batch with an invalid document is not released: it is suspended back to the queue.</summary>
    Private Sub _batchManagement_OnCheckBatchClose(ByVal sender As Object, ByVal e As BatchManagement.OnCheckBatchCloseEventArgs) Handles _batchManagement.OnCheckBatchClose
        SaveDocument()
        e.ClosingMode = If(_batchManagement.ActiveBatch.XRootFolder.GetInvalidDocumentCount() > 0, CloseMode.Suspend, CloseMode.Close)
    End Sub

    Private Sub _batchManagement_OnBatchClose(ByVal sender As Object, ByVal e As EventArgs) Handles _batchManagement.OnBatchClose
        SaveDocument()
        _document = Nothing
        _documentIndex = -1
        CtlValidation1.Clear()
        lstBatch.Items.Clear()
    End Sub

    Private Sub _batchManagement_ShowSelectBatchWindow(ByVal sender As Object, ByVal e As BatchManagement.ShowSelectBatchWindowEventArgs) Handles _batchManagement.ShowSelectBatchWindow
        e.SelectedBatchName = New BatchManagementUi().ShowSelectBatchWindow(e.BatchCollectionInfo, e.FilteringData, e.BatchFieldNames, e.PublishedBatchClasses, e.ModuleId, Me, e.RegRoot, e.Oem)
    End Sub

    Private Sub _batchManagement_SetApplicationTitle(ByVal sender As Object, ByVal e As BatchManagement.SetApplicationTitleEventArgs) Handles _batchManagement.SetApplicationTitle
        Text = If(String.IsNullOrEmpty(e.BatchName), m_IOEM.MsgBoxTitle, e.BatchName & " - " & m_IOEM.MsgBoxTitle)
    End Sub

    Private Sub _batchManagement_SetStatusbarInfo(ByVal sender As Object, ByVal e As BatchManagement.SetStatusbarInfoEventArgs) Handles _batchManagement.SetStatusbarInfo
        stbValidation.Text = e.InfoMessage
    End Sub

    Private Sub _batchManagement_Log(ByVal sender As Object, ByVal e As BatchManagement.LogEventArgs) Handles _batchManagement.Log
        BatchLogging.Log(e.LogType, e.LogFunction, e.LogMessage, 0, e.ShowOnUi)
    End Sub

    Private Sub _batchManagement_BlockUI() Handles _batchManagement.BlockUI
        CtlValidation1.Enabled = False
    End Sub

    Private Sub _batchManagement_InitUI() Handles _batchManagement.InitUI
        CtlValidation1.Enabled = True
        For Each key As String In {"CloseBatch", "SuspendBatch"}
            utmVal.Tools(key).SharedProps.Enabled = _batchManagement.ActiveBatch IsNot Nothing
        Next
    End Sub

    Private Sub _batchManagement_SetWaitCursor() Handles _batchManagement.SetWaitCursor
        Cursor = Cursors.WaitCursor
    End Sub

    Private Sub _batchManagement_SetDefaultCursor() Handles _batchManagement.SetDefaultCursor
        Cursor = Cursors.Default
    End Sub

    Private Sub _batchManagement_ShutDownModule() Handles _batchManagement.ShutDownModule
        Close()
    End Sub

    ''' <summary>The batch management raises these without asking the window anything.</summary>
    Private Sub _batchManagement_Notified() Handles _batchManagement.BatchInitialized, _batchManagement.BatchOpen, _batchManagement.BatchClosed,
        _batchManagement.BatchClosedError, _batchManagement.OnCheckBatchSuspend, _batchManagement.OnAutomaticCheckBatchCanBeClosed, _batchManagement.SortingBatchDocument
    End Sub

#End Region

End Class
