' Wires the validation window to the batch management it is handed. Toolbar commands go to the
' management, the batch tree or the validation control. The window answers the management's events
' by loading the project, filling the tree, saving, clearing, and choosing how a batch closes. Two
' values are shared state: the project, set when the management asks for it to be loaded, and the
' shown document, set whenever the tree loads one. A document is saved only when the validation
' control reports it modified: before the tree unloads it, before the close mode is chosen, when
' the batch closes, and when it becomes valid.
Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Capture.Modules
Imports Galtarix.Capture.Modules.Ui
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Mailroom.ClientLogic
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Validation
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' The validation window over 088's batch management: it opens batches (by polling, from the batch-open window or
''' the one batch it was started for), shows the batch in the batch tree and the document selected there in 132's
''' validation, where the user confirms the fields, and closes, suspends or leaves the batch. A batch whose documents
''' are all valid is closed to the next module; one that still holds an invalid document is suspended back to the queue.
''' </summary>
Partial Public Class frmValidation

    ''' <summary>
    ''' The registry root under which the batch settings for the "Validation" module are read and
    ''' handed to the batch management.
    ''' </summary>
    Private Const RegRoot As String = "SOFTWARE\Galtarix\Transformation\4.0"

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind to the management's events; the field is set
    ''' once, in the constructor.
    ''' </summary>
    Private WithEvents _batchManagement As BatchManagement
    ''' <summary>
    ''' The batch the window was started for, or -1 for the batches of the queue; it is handed to
    ''' Start when the form loads.
    ''' </summary>
    Private ReadOnly _batchId As Integer
    ''' <summary>The reporting session that the batch management reports to; rejections are reported there too.</summary>
    Private ReadOnly _reportingSession As Global.Galtarix.Mailroom.Reporting.Session.Module
    ''' <summary>
    ''' The project of the open batch, replaced only when a load succeeds; the tree, the validation
    ''' control and the script command use it.
    ''' </summary>
    Private _project As CscProject
    ''' <summary>
    ''' The document shown in the validation control; Nothing when none is selected or after the
    ''' batch closed, so SaveDocument then does nothing.
    ''' </summary>
    Private _document As CscXDocument

    ''' <summary>
    ''' The settings are handed over here, before the form loads, so they are in place when the Load
    ''' handler calls Start.
    ''' </summary>
    Friend Sub New(ByVal batchManagement As BatchManagement, ByVal batchId As Integer, ByVal reportingSession As Global.Galtarix.Mailroom.Reporting.Session.Module)
        InitializeComponent()
        _batchManagement = batchManagement
        _batchId = batchId
        _reportingSession = reportingSession
        _batchManagement.SetBatchSettings(New BatchSettingsBase(RegRoot, "Validation"))
        ' BatchContent starts checked; its ToolClick case closes the batch pane whenever the
        ' button is unchecked.
        CType(utmVal.Tools("BatchContent"), StateButtonTool).Checked = True
    End Sub

    Private Sub frmValidation_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The title is set before Start, so a batch title the management sets while starting is
        ' not overwritten here.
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
        ' The timers are stopped only once the close goes ahead, so a cancelled close leaves them
        ' running.
        _batchManagement.StopTimers()
    End Sub

    Private Sub utmVal_ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs) Handles utmVal.ToolClick
        ' Each case is a toolbar tool's key; a key not listed does nothing. Folder and document
        ' moves are skipped while the tree holds no batch (XRootFolder is Nothing); page moves
        ' have no such check.
        Select Case e.Tool.Key
            Case "OpenBatch" : _batchManagement.OpenBatch()
            Case "CloseBatch" : _batchManagement.CloseBatch()
            Case "SuspendBatch" : _batchManagement.SuspendBatch(False)
            Case "AutoFoldering" : OnAutoFoldering()
            Case "Exit" : Close()
            Case "FirstFolder" : If BatchView1.XRootFolder() IsNot Nothing Then BatchView1.GotoFolder(BatchView.GotoOptions.gotoFirst)
            Case "PreviousFolder" : If BatchView1.XRootFolder() IsNot Nothing Then BatchView1.GotoFolder(BatchView.GotoOptions.gotoPrevious)
            Case "NextFolder" : If BatchView1.XRootFolder() IsNot Nothing Then BatchView1.GotoFolder(BatchView.GotoOptions.gotoNext)
            Case "LastFolder" : If BatchView1.XRootFolder() IsNot Nothing Then BatchView1.GotoFolder(BatchView.GotoOptions.gotoLast)
            Case "FirstDocument" : If BatchView1.XRootFolder() IsNot Nothing Then BatchView1.GotoDocument(BatchView.GotoOptions.gotoFirst)
            Case "PreviousDocument" : If BatchView1.XRootFolder() IsNot Nothing Then BatchView1.GotoDocument(BatchView.GotoOptions.gotoPrevious)
            Case "NextDocument" : If BatchView1.XRootFolder() IsNot Nothing Then BatchView1.GotoDocument(BatchView.GotoOptions.gotoNext)
            Case "LastDocument" : If BatchView1.XRootFolder() IsNot Nothing Then BatchView1.GotoDocument(BatchView.GotoOptions.gotoLast)
            Case "GoToDocument" : GoToDocument()
            ' Confirm and ForceAllFieldsValid make the same call.
            Case "Confirm", "ForceAllFieldsValid" : CtlValidation1.ConfirmAllFields()
            Case "Reject" : Reject()
            Case "Unreject" : Unreject()
            Case "FirstPage" : BatchView1.GotoPage(BatchView.GotoOptions.gotoFirst)
            Case "PreviousPage" : BatchView1.GotoPage(BatchView.GotoOptions.gotoPrevious)
            Case "NextPage" : BatchView1.GotoPage(BatchView.GotoOptions.gotoNext)
            Case "LastPage" : BatchView1.GotoPage(BatchView.GotoOptions.gotoLast)
            Case "PageProperties" : OnShowPageProperties()
            Case "PreviousField" : CtlValidation1.PreviousField()
            Case "NextField" : CtlValidation1.NextField()
            ' This is the same FocusFirstField call with True and 0 that the tree's load handler
            ' makes for a document that is not valid.
            Case "NextInvalidField" : CtlValidation1.FocusFirstField(True, 0)
            Case "ClearCurrentField" : CtlValidation1.ClearCurrentField()
            Case "ClearAllFields" : CtlValidation1.ClearAllFields()
            Case "Insert last value" : CtlValidation1.InsertLastValue()
            Case "ZoomIn" : CtlValidation1.ViewerZoomIn()
            Case "ZoomOut" : CtlValidation1.ViewerZoomOut()
            Case "BestFit" : CtlValidation1.SetViewerZoomMode(MpsZoomMode.MPSBestFit)
            Case "FitToWidth" : CtlValidation1.SetViewerZoomMode(MpsZoomMode.MPSFitToWidth)
            Case "AutomaticZoom" : CtlValidation1.AutomaticZoom = CType(e.Tool, StateButtonTool).Checked
            ' The second argument picks the page, as the tool keys show: 0 for the first, -1 for
            ' the current and -2 for the last.
            Case "FirstPageTopLeft" : CtlValidation1.ZoomToPage(ctlValidation.ImageQuadrant.TopLeft, 0)
            Case "FirstPageTopRight" : CtlValidation1.ZoomToPage(ctlValidation.ImageQuadrant.TopRight, 0)
            Case "FirstPageBottomLeft" : CtlValidation1.ZoomToPage(ctlValidation.ImageQuadrant.BottomLeft, 0)
            Case "FirstPageBottomRight" : CtlValidation1.ZoomToPage(ctlValidation.ImageQuadrant.BottomRight, 0)
            Case "CurrentPageTopLeft" : CtlValidation1.ZoomToPage(ctlValidation.ImageQuadrant.TopLeft, -1)
            Case "CurrentPageTopRight" : CtlValidation1.ZoomToPage(ctlValidation.ImageQuadrant.TopRight, -1)
            Case "CurrentPageBottomLeft" : CtlValidation1.ZoomToPage(ctlValidation.ImageQuadrant.BottomLeft, -1)
            Case "CurrentPageBottomRight" : CtlValidation1.ZoomToPage(ctlValidation.ImageQuadrant.BottomRight, -1)
            Case "LastPageTopLeft" : CtlValidation1.ZoomToPage(ctlValidation.ImageQuadrant.TopLeft, -2)
            Case "LastPageTopRight" : CtlValidation1.ZoomToPage(ctlValidation.ImageQuadrant.TopRight, -2)
            Case "LastPageBottomLeft" : CtlValidation1.ZoomToPage(ctlValidation.ImageQuadrant.BottomLeft, -2)
            Case "LastPageBottomRight" : CtlValidation1.ZoomToPage(ctlValidation.ImageQuadrant.BottomRight, -2)
            Case "BatchContent" : CType(dockVal.PaneFromKey("Batch"), DockableControlPane).Closed = Not CType(e.Tool, StateButtonTool).Checked
            ' The script window needs both a project and a shown document, whose extraction class
            ' it is given.
            Case "Show Script" : If _project IsNot Nothing AndAlso _document IsNot Nothing Then _project.ShowScriptWindow(_document.ExtractionClass)
            Case "SelectLanguage" : ShowLanguageDialog()
            Case "Settings" : OnShowSettings()
            Case "Contents" : ShowHelp(0)
            Case "About" : m_IOEM.ShowAbout(Me)
        End Select
    End Sub

#Region "Documents"

    ''' <summary>Selects a document of the batch (by its index in the batch) in the batch tree, which loads it.</summary>
    Private Sub ShowDocument(ByVal index As Integer)
        ' Indexes run from 0 to the total count minus 1: in a batch of 5 documents, index 5 or -1
        ' returns at once, as does any index while no batch is in the tree.
        If BatchView1.XRootFolder() Is Nothing OrElse index < 0 OrElse index >= BatchView1.XRootFolder().GetTotalDocumentCount() Then Return
        BatchView1.GotoDocument(index)
    End Sub

    ''' <summary>The document selected in the batch tree is shown for validation (Nothing: none).</summary>
    Private Sub BatchView1_LoadDocument(ByVal oXDocInfo As CscXDocInfo) Handles BatchView1.LoadDocument
        If oXDocInfo Is Nothing Then
            _document = Nothing
            ' Clearing keeps the fields of the previously shown document from staying on screen.
            CtlValidation1.Clear()
            Return
        End If
        _document = oXDocInfo.XDocument
        ' The extraction class of the document names the class looked up in the project; the
        ' document's own Valid flag decides the first argument of the focus call.
        CtlValidation1.ValidateDoc(_project.ClassByName(_document.ExtractionClass), _document)
        CtlValidation1.FocusFirstField(Not _document.Valid, 0)
    End Sub

    ''' <summary>The document that the batch tree leaves is saved before the tree unloads it.</summary>
    Private Sub BatchView1_QueryUnloadXDocument(ByRef bCanceled As Boolean, ByVal oXDocInfo As CscXDocInfo) Handles BatchView1.QueryUnloadXDocument
        ' bCanceled is left untouched, so this handler never stops the unload.
        SaveDocument()
    End Sub

    ''' <summary>A document's row names its number and its class.</summary>
    Private Sub BatchView1_DocumentInsertedIDispatch(ByVal oXDocInfo As CscXDocInfo, ByRef sColumnText As String(), ByRef oCellPictures As Object()) Handles BatchView1.DocumentInsertedIDispatch
        ' GlobalIndex counts from 0, so the document with GlobalIndex 2 shows "3" followed by its
        ' extraction class.
        sColumnText(0) = String.Format("{0} {1}", oXDocInfo.GlobalIndex + 1, oXDocInfo.ExtractionClass)
    End Sub

    ''' <summary>The page selected in the batch tree is shown.</summary>
    Private Sub BatchView1_PageNavigation(ByVal nPageIndex As Integer, ByVal nPageCount As Integer) Handles BatchView1.PageNavigation
        ' A negative page index is ignored, as is any page move while no document is shown.
        If nPageIndex >= 0 AndAlso _document IsNot Nothing Then CtlValidation1.DisplayPage(nPageIndex)
    End Sub

    Private Sub BatchView1_SelectionChanged(ByVal SkipDocRefresh As Boolean) Handles BatchView1.SelectionChanged
        UpdateRejectTools()
    End Sub

    ''' <summary>The page that the validation shows (the page of a field focused there) is selected in the batch tree.</summary>
    Private Sub CtlValidation1_PageChanged(ByVal PageIndex As Integer) Handles CtlValidation1.PageChanged
        ' Only a different page is selected, and only while the tree holds a document, so an
        ' unchanged page does not move the tree again.
        If BatchView1.XDocInfo IsNot Nothing AndAlso BatchView1.PageIndex <> PageIndex Then BatchView1.GotoPage(PageIndex)
    End Sub

    Private Sub SaveDocument()
        ' Modified comes from the validation control; an unchanged document is not written.
        If _document IsNot Nothing AndAlso CtlValidation1.Modified Then _document.Save()
    End Sub

    ''' <summary>Shows the first invalid document after the one shown (after the last: from the first); False with none.</summary>
    Private Function ShowNextInvalidDocument() As Boolean
        ' With 5 documents and the shown one at 3, n from 1 to 5 gives indexes 4, 0, 1, 2, 3, so
        ' the shown document is checked last. With none shown, current is -1 and the order is 0 to
        ' 4. With no documents the loop is skipped and False is returned.
        Dim folder As CscXFolder = _batchManagement.ActiveBatch.XRootFolder
        Dim count As Integer = folder.GetTotalDocumentCount()
        Dim current As Integer = If(BatchView1.XDocInfo Is Nothing, -1, BatchView1.XDocInfo.GlobalIndex)
        For n As Integer = 1 To count
            Dim index As Integer = (current + n) Mod count
            If Not folder.GetDocInfoByGlobalIndex(index).XDocument.Valid Then
                ShowDocument(index)
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>The document shown is valid: the next invalid one is shown; with none left the batch may be closed.</summary>
    Private Sub CtlValidation1_DocumentValid() Handles CtlValidation1.DocumentValid
        ' Saving first keeps the edits even when the user declines to close the batch below.
        SaveDocument()
        If ShowNextInvalidDocument() Then Return
        ' Answering No leaves the batch open with every document valid.
        If MessageBox.Show(My.Resources.frmValidation_lng.Msg_AllDocsValidCloseBatch, m_IOEM.MsgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _batchManagement.CloseBatch()
        End If
    End Sub

#End Region

#Region "Batch management"

    Private Sub _batchManagement_OnLoadProject(ByVal sender As Object, ByVal e As BatchManagement.OnLoadProjectEventArgs) Handles _batchManagement.OnLoadProject
        Dim batch As MailroomBatch = _batchManagement.ActiveBatch
        ' A failed load leaves CscProject as Nothing with the reason in ErrMessage; SuccessLoading
        ' reports that back to the management, and the project is kept and handed on only on
        ' success.
        e.CscProject = [Global].LoadProject(CscLoadOptions.cscLoadUnused, batch.ProjectPath(batch.CustomPublishedDataFolder()), e.ErrMessage)
        e.SuccessLoading = e.CscProject IsNot Nothing
        If Not e.SuccessLoading Then Return
        _project = e.CscProject
        batch.InitProject(_project)
        CtlValidation1.InitForInstance(_project, -1)
    End Sub

    Private Sub _batchManagement_BatchOpened(ByVal sender As Object, ByVal e As EventArgs) Handles _batchManagement.BatchOpened
        ' Filling the tree comes first so that ShowDocument(0) can select the first document,
        ' which raises LoadDocument. A batch with no documents shows nothing, because the guard
        ' rejects index 0.
        BatchView1.InitBatch(_batchManagement.ActiveBatch.XRootFolder, _project)
        ShowDocument(0)
    End Sub

    ''' <summary>A batch with an invalid document is not released: it is suspended back to the queue.</summary>
    Private Sub _batchManagement_OnCheckBatchClose(ByVal sender As Object, ByVal e As BatchManagement.OnCheckBatchCloseEventArgs) Handles _batchManagement.OnCheckBatchClose
        ' The open document is saved before the count is taken. With 1 invalid document of 10 the
        ' mode is Suspend; with 0 it is Close.
        SaveDocument()
        e.ClosingMode = If(_batchManagement.ActiveBatch.XRootFolder.GetInvalidDocumentCount() > 0, CloseMode.Suspend, CloseMode.Close)
    End Sub

    Private Sub _batchManagement_OnBatchClose(ByVal sender As Object, ByVal e As EventArgs) Handles _batchManagement.OnBatchClose
        ' The save must come before _document is cleared, since SaveDocument does nothing once it
        ' is Nothing.
        SaveDocument()
        _document = Nothing
        CtlValidation1.Clear()
        BatchView1.ClearBatch()
        UpdateRejectTools()
    End Sub

    Private Sub _batchManagement_ShowSelectBatchWindow(ByVal sender As Object, ByVal e As BatchManagement.ShowSelectBatchWindowEventArgs) Handles _batchManagement.ShowSelectBatchWindow
        ' The window only shows the selection dialog; the chosen name goes back to the management
        ' through the event args.
        e.SelectedBatchName = New BatchManagementUi().ShowSelectBatchWindow(e.BatchCollectionInfo, e.FilteringData, e.BatchFieldNames, e.PublishedBatchClasses, e.ModuleId, Me, e.RegRoot, e.Oem)
    End Sub

    Private Sub _batchManagement_SetApplicationTitle(ByVal sender As Object, ByVal e As BatchManagement.SetApplicationTitleEventArgs) Handles _batchManagement.SetApplicationTitle
        ' With no batch name the title is the product title alone; a batch named B1 gives "B1 - "
        ' followed by that title.
        Text = If(String.IsNullOrEmpty(e.BatchName), m_IOEM.MsgBoxTitle, e.BatchName & " - " & m_IOEM.MsgBoxTitle)
    End Sub

    Private Sub _batchManagement_SetStatusbarInfo(ByVal sender As Object, ByVal e As BatchManagement.SetStatusbarInfoEventArgs) Handles _batchManagement.SetStatusbarInfo
        stbValidation.Panels(0).Text = e.InfoMessage
    End Sub

    Private Sub _batchManagement_Log(ByVal sender As Object, ByVal e As BatchManagement.LogEventArgs) Handles _batchManagement.Log
        BatchLogging.Log(e.LogType, e.LogFunction, e.LogMessage, 0, e.ShowOnUi)
    End Sub

    Private Sub _batchManagement_BlockUI() Handles _batchManagement.BlockUI
        ' BlockUI disables only the validation control, and InitUI enables it again.
        CtlValidation1.Enabled = False
    End Sub

    Private Sub _batchManagement_InitUI() Handles _batchManagement.InitUI
        CtlValidation1.Enabled = True
        For Each key As String In {"CloseBatch", "SuspendBatch"}
            ' Close and Suspend follow whether a batch is active; Open is not changed here.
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
        ' Closing runs the FormClosing handler, so an open batch is still closed first and can
        ' cancel the shutdown.
        Close()
    End Sub

    ''' <summary>The batch management raises these without asking the window anything.</summary>
    Private Sub _batchManagement_Notified() Handles _batchManagement.BatchInitialized, _batchManagement.BatchOpen, _batchManagement.BatchClosed,
        _batchManagement.BatchClosedError, _batchManagement.OnCheckBatchSuspend, _batchManagement.OnAutomaticCheckBatchCanBeClosed, _batchManagement.SortingBatchDocument
    End Sub

#End Region

End Class
