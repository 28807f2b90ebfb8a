' Handles the verification form's reject and unreject commands for the selected documents and
' pages, its folder navigation, its status bar panels, the timers that open a batch, and events
' raised by the verification control, the docking manager and the batch view. Reject and Unreject
' walk the batch view selection and look up each mailroom document through its "__DOCGUID" value.
' They change that object's state, record the change in the reporting session and set or clear the
' row icon. Once the loop ends, both recount invalid documents and refresh the reject notes. Batch
' view navigation events enable the first, previous, next and last tools from an index and a
' count, then write that position into the status bar. TimerStart picks, at startup, between
' opening a given batch id and looking for the next batch, while TimerPolling counts
' RemainingSeconds down before looking again.
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.ProjectExtension
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.SDK.CustomModule
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Capture.Modules.Ui
Imports Galtarix.Mailroom
Imports Galtarix.Mailroom.Reporting
Imports Galtarix.Mailroom.BatchEditing
Imports Galtarix.Mailroom.Common.BatchEditing
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Capture.Mailroom.BatchData
Imports lng = Galtarix.Capture.Verification.Module.My.Resources.frmVerification_lng

Partial Public Class frmVerification
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Asks for one note through the reject dialog and applies that note to every selected document
    ''' or page. If the dialog returns False, nothing is rejected, but the handler removal,
    ''' disposal, invalid count and reject notes refresh below still run.
    ''' </summary>
    Private Sub Reject()

        BatchLogging.Log(LogLevels.LL_Debug, "frmVerification.Reject", "START Reject document", 0, False)

        Dim sNote As String = ""
        Dim dlgReject As New Galtarix.Capture.Modules.Ui.dlgRejectNote

        ' Help requests from the modal dialog are routed to the OEM help handler. The handler is
        ' detached again after the dialog is used, on both the accepted and the cancelled path.
        AddHandler dlgReject.ShowHelp, AddressOf Main._oem.ShowHelp

        If dlgReject.ShowRejectDialog(Me, m_sRejectionNotes, sNote, "SOFTWARE\Galtarix\Transformation\4.0\Verification", Main._oem.MsgBoxTitle, Main._oem.PrivateFolder, nCONTEXTID_REJECT) Then
            Dim i As Integer

            ' The selection is read only after the dialog closes. With no selection the loop body
            ' never runs. GetSelectedObject fills the type, the global document index and the page
            ' index for the i-th selected item.
            For i = 0 To BatchView1.GetSelectionCount - 1
                Dim oObjectType As ObjectType
                Dim nGlobalIndex As Integer
                Dim nPageIndex As Integer

                BatchView1.GetSelectedObject(oObjectType, nGlobalIndex, nPageIndex, i)

                Select Case oObjectType
                    Case ObjectType.OBJECT_Document
                        Dim oXDocInfo As CscXDocInfo
                        Dim oMailroomDoc As MailroomDocument
                        Dim nRow As Integer

                        ' The tree's global index leads to the XDocInfo, and its "__DOCGUID" value
                        ' finds the matching mailroom document, so both reject and reporting act
                        ' on the same document.
                        oXDocInfo = MailroomBatch.XRootFolder.GetDocInfoByGlobalIndex(nGlobalIndex)
                        oMailroomDoc = MailroomBatch.GetMailroomDocByGUID(oXDocInfo.XValues("__DOCGUID"))
                        oMailroomDoc.Reject(sNote)

                        ReportingSession.RejectDocument(oMailroomDoc.XDocInfo.GUID, sNote, False)

                        ' The document's row is looked up after the state change, and column 0
                        ' gets the rejected icon.
                        nRow = BatchView1.GetIndexOfObject(oXDocInfo, True)
                        BatchView1.SetCellPictureIDispatch(nRow, 0, Ico_Rejected)
                        UpdateDocumentStateTools()

                    Case ObjectType.OBJECT_Page
                        Dim oXDocInfo As CscXDocInfo
                        Dim oMailroomDoc As MailroomDocument
                        Dim nRow As Integer

                        oXDocInfo = MailroomBatch.XRootFolder.GetDocInfoByGlobalIndex(nGlobalIndex)
                        oMailroomDoc = MailroomBatch.GetMailroomDocByGUID(oXDocInfo.XValues("__DOCGUID"))
                        ' ConvertPage turns the page index into that document's page object, so
                        ' only that page is rejected, not the whole document.
                        ConvertPage(nPageIndex, oMailroomDoc).Reject(sNote)

                        ReportingSession.RejectPage(oMailroomDoc.XDocInfo.GUID, oMailroomDoc.XDocInfo.PageGUID(nPageIndex), sNote, False)

                        ' With a read-only page structure, every page row of the document gets the
                        ' rejected icon, because page rows begin one below the document row.
                        ' Example: document row 4 with 3 pages marks rows 5, 6 and 7.
                        If oXDocInfo.IsPageStructureReadOnly Then
                            nRow = BatchView1.GetIndexOfObject(oXDocInfo, True) + 1
                            For j As Integer = 0 To oXDocInfo.PageCount - 1
                                BatchView1.SetCellPictureIDispatch(nRow + j, 0, Ico_Rejected)
                            Next
                        Else
                            ' Otherwise only the selected page's row is marked, at document row
                            ' plus page index plus 1. Example: document row 4 and page index 2
                            ' give row 7.
                            nRow = BatchView1.GetIndexOfObject(oXDocInfo, True) + nPageIndex + 1
                            BatchView1.SetCellPictureIDispatch(nRow, 0, Ico_Rejected)
                        End If

                        UpdatePageStateTools(nPageIndex)

                End Select
            Next i
        End If

        RemoveHandler dlgReject.ShowHelp, AddressOf Main._oem.ShowHelp

        dlgReject.Dispose()

        ' The invalid count is computed once, after all selected items are changed, so the status
        ' bar reflects the whole selection.
        SetStatusbarNotVerifiedDocCount(MailroomBatch.InvalidDocumentCount(MailroomBatch.PartialBatchReleaseResolved))

        UpdateRejectNotes()

        BatchLogging.Log(LogLevels.LL_Debug, "frmVerification.Reject", "END   Reject document", 0, False)

    End Sub

    ''' <summary>
    ''' Mirrors Reject without a dialog or note, and clears the icon by passing Nothing. Document
    ''' state tools are refreshed once after the loop, and no page state tools are updated here.
    ''' </summary>
    Private Sub Unreject()

        BatchLogging.Log(LogLevels.LL_Debug, "frmVerification.Unreject", "START Unreject document", 0, False)

        Dim i As Integer

        For i = 0 To BatchView1.GetSelectionCount - 1
            Dim oObjectType As ObjectType
            Dim nGlobalIndex As Integer
            Dim nPageIndex As Integer

            BatchView1.GetSelectedObject(oObjectType, nGlobalIndex, nPageIndex, i)

            Select Case oObjectType
                Case ObjectType.OBJECT_Document
                    Dim oXDocInfo As CscXDocInfo
                    Dim oMailroomDoc As MailroomDocument
                    Dim nRow As Integer

                    oXDocInfo = MailroomBatch.XRootFolder.GetDocInfoByGlobalIndex(nGlobalIndex)
                    oMailroomDoc = MailroomBatch.GetMailroomDocByGUID(oXDocInfo.XValues("__DOCGUID"))
                    oMailroomDoc.Unreject()

                    ReportingSession.UnrejectDocument(oMailroomDoc.XDocInfo.GUID, False)

                    nRow = BatchView1.GetIndexOfObject(oXDocInfo, True)
                    BatchView1.SetCellPictureIDispatch(nRow, 0, Nothing)

                Case ObjectType.OBJECT_Page
                    Dim oXDocInfo As CscXDocInfo
                    Dim oMailroomDoc As MailroomDocument
                    Dim nRow As Integer

                    oXDocInfo = MailroomBatch.XRootFolder.GetDocInfoByGlobalIndex(nGlobalIndex)
                    oMailroomDoc = MailroomBatch.GetMailroomDocByGUID(oXDocInfo.XValues("__DOCGUID"))
                    ConvertPage(nPageIndex, oMailroomDoc).Unreject()

                    ReportingSession.UnrejectPage(oMailroomDoc.XDocInfo.GUID, oMailroomDoc.XDocInfo.PageGUID(nPageIndex), False)

                    ' Uses the same row arithmetic as Reject, so clearing reaches exactly the rows
                    ' that Reject marked.
                    If oXDocInfo.IsPageStructureReadOnly Then
                        nRow = BatchView1.GetIndexOfObject(oXDocInfo, True) + 1
                        For j As Integer = 0 To oXDocInfo.PageCount - 1
                            BatchView1.SetCellPictureIDispatch(nRow + j, 0, Nothing)
                        Next
                    Else
                        nRow = BatchView1.GetIndexOfObject(oXDocInfo, True) + nPageIndex + 1
                        BatchView1.SetCellPictureIDispatch(nRow, 0, Nothing)
                    End If

            End Select
        Next i

        UpdateDocumentStateTools()

        SetStatusbarNotVerifiedDocCount(MailroomBatch.InvalidDocumentCount(MailroomBatch.PartialBatchReleaseResolved))

        UpdateRejectNotes()

        BatchLogging.Log(LogLevels.LL_Debug, "frmVerification.Unreject", "END   Unreject document", 0, False)

    End Sub

    ''' <summary>
    ''' Each folder command forwards a GotoOptions value to the batch view, which then raises
    ''' FolderNavigation to update the tools and status bar.
    ''' </summary>
    Private Sub OnNextFolder()
        BatchView1.GotoFolder(Validation.BatchView.GotoOptions.GOTO_Next)
    End Sub

    Private Sub OnPreviousFolder()
        BatchView1.GotoFolder(Validation.BatchView.GotoOptions.GOTO_Previous)
    End Sub

    Private Sub OnLastFolder()
        BatchView1.GotoFolder(Validation.BatchView.GotoOptions.GOTO_Last)
    End Sub

    Private Sub OnFirstFolder()
        BatchView1.GotoFolder(Validation.BatchView.GotoOptions.GOTO_First)
    End Sub

    Private Sub ResetDocking()
        CtlVerification1.ResetDocking()
    End Sub

    ''' <summary>
    ''' Moves on only if saving the current document succeeds; otherwise the user stays on it. In
    ''' invalid-only mode it jumps to the next unverified document in the folder. Otherwise it wraps
    ''' around: with 5 documents, global index 4 goes back to the first document.
    ''' </summary>
    Private Sub CtlVerification1_DocumentVerified() Handles CtlVerification1.DocumentVerified
        If Not SaveCurrentDocument(False) Then
            Exit Sub
        End If

        If m_oBatchSettings.ShowOnlyInvalidDocs Then
            ' Show next not verified document within current folder
            InternalShowNextNotVerifiedDocument()
            Exit Sub
        End If

        ' Goto next document, if last document then goto first document
        If BatchView1.XDocInfo.GlobalIndex = BatchView1.XRootFolder.GetTotalDocumentCount() - 1 Then
            BatchView1.GotoDocument(Validation.BatchView.GotoOptions.GOTO_First)
        Else
            BatchView1.GotoDocument(Validation.BatchView.GotoOptions.GOTO_Next)
        End If

    End Sub

    Private Sub CtlVerification1_PageChanged(ByVal PageIndex As Integer) Handles CtlVerification1.PageChanged
        ' Update BatchView to the page, which is currently selected in Verification Control
        BatchView1.GotoPage(PageIndex)

    End Sub

    ''' <summary>
    ''' FloatViewer and DockViewer are shown one at a time. When the viewer is docked, only
    ''' FloatViewer is enabled and visible, and when it is floating, only DockViewer.
    ''' </summary>
    Private Sub CtlVerification1_ViewerDockingChanged() Handles CtlVerification1.ViewerDockingChanged

        Dim bDocked As Boolean

        bDocked = CtlVerification1.IsViewerDocked
        Toolbars.Tools("FloatViewer").SharedProps.Enabled = bDocked
        Toolbars.Tools("FloatViewer").SharedProps.Visible = bDocked
        Toolbars.Tools("DockViewer").SharedProps.Enabled = Not bDocked
        Toolbars.Tools("DockViewer").SharedProps.Visible = Not bDocked

    End Sub

    Private Sub CtlVerification1_AutomaticFocusChanged(ByVal AutomaticFocus As Boolean) Handles CtlVerification1.AutomaticFocusChanged

        Dim stbAutomaticZoom As Infragistics.Win.UltraWinToolbars.StateButtonTool

        stbAutomaticZoom = Toolbars.Tools("AutomaticZoom")

        ' The flag is True only while Checked is set from the control's AutomaticFocus value, and
        ' it is reset right after the assignment.
        m_bIgnoreToolClicks = True
        stbAutomaticZoom.Checked = AutomaticFocus
        m_bIgnoreToolClicks = False
    End Sub

    ''' <summary>
    ''' The annotation state button is unchecked after each inserted annotation, so every insertion
    ''' needs a new press.
    ''' </summary>
    Private Sub CtlVerification1_AfterAnnotationAdded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtlVerification1.AfterAnnotationAdded
        ' annotation was added; reset "Insert Annotation"-Button to not pressed

        CType(Toolbars.Tools("InsertAnnotation"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
    End Sub

    ''' <summary>
    ''' Runs once per tick, lowering RemainingSeconds by one and showing it. At zero or below, the
    ''' timer is stopped before InternalOpenNextBatch so it cannot fire again while a batch opens.
    ''' The status message goes back to the ready text, and MsgNoWaitingBatches is then set True.
    ''' </summary>
    Private Sub TimerPolling_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerPolling.Tick
        RemainingSeconds = RemainingSeconds - 1

        Dim sMessage As String = String.Format(lng.PollingTimer, RemainingSeconds)
        SetStatusbarInfoMessage(sMessage)

        If RemainingSeconds <= 0 Then
            TimerPolling.Enabled = False

            SetStatusbarInfoMessage("")

            InternalOpenNextBatch()

            MsgNoWaitingBatches = True
        End If
    End Sub

    ''' <summary>
    ''' A one-shot timer: it is disabled before opening so that no further tick starts a second
    ''' open.
    ''' </summary>
    Private Sub TimerToOpenNextBatch_Tick(ByVal sender As Object, ByVal e As EventArgs) _
        Handles TimerToOpenNextBatch.Tick
        TimerToOpenNextBatch.Enabled = False
        InternalOpenNextBatch()
    End Sub

    ''' <summary>
    ''' A one-shot startup timer. DoEvents lets pending window messages run before a batch opens. A
    ''' BatchID above -1 opens that batch and sets TerminateOnCloseBatch. Otherwise the next batch
    ''' is looked up and TerminateOnCloseBatch is False.
    ''' </summary>
    Private Sub TimerStart_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerStart.Tick
        TimerStart.Enabled = False
        Application.DoEvents()
        If Main.BatchID > -1 Then
            TerminateOnCloseBatch = True
            Try
                ApplicationLogger.LogDebug("frmVerification", "TimerStart_Tick",
                    $"Executing next batch BatchID: {Main.BatchID}", MethodStartEnd.METHOD_START)
                BatchManager.BatchOpenById(Main.BatchID)
                ' BatchID is reset to -1 right after the open succeeds, so the END log line shows
                ' -1. If the open or InitBatch throws, a warning is shown and the form closes.
                Main.BatchID = -1
                InitBatch(BatchManager.ActiveBatch, "", False)
                ApplicationLogger.LogDebug("frmVerification", "TimerStart_Tick",
                    $"Executing next batch BatchID: {Main.BatchID}", MethodStartEnd.METHOD_END)
            Catch ex As Exception
                ApplicationLogger.LogError("frmVerification", "TimerStart_Tick",
                    $"Exception:{ex.Message}", MethodStartEnd.METHOD_NONE)
                MessageBox.Show(ex.Message, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Close()
            End Try

        Else
            TerminateOnCloseBatch = False
            InternalOpenNextBatch()
            MsgNoWaitingBatches = True
        End If
    End Sub

    ''' <summary>
    ''' An empty or Nothing message falls back to the ready text, because Len(Nothing) is 0. Refresh
    ''' repaints the panel right away, so the text shows even while the UI thread stays busy.
    ''' </summary>
    Friend Sub SetStatusbarInfoMessage(ByVal sInfo As String)

        If Len(sInfo) = 0 Then
            sInfo = lng.STB_Ready
        End If
        BatchLogging.Log(LogLevels.LL_Debug, "frmVerification.SetStatusbarInfoMessage",
            $"Set statusbar message as: {sInfo}", 0, False)
        stbValidation.Panels(0).Text = sInfo
        stbValidation.Refresh()

    End Sub

    ''' <summary>
    ''' Folder indexes are zero-based and shown one-based: index 2 of 5 passes "3" and "5" to
    ''' STB_FolderIndex. A negative index shows "-", and a count of 0 leaves the panel empty.
    ''' </summary>
    Private Sub SetStatusbarFolderIndex(ByVal nFolderIndex As Integer, ByVal nFolderCount As Integer)

        Dim sFolder As String

        If nFolderCount > 0 Then
            If nFolderIndex < 0 Then
                sFolder = String.Format(lng.STB_FolderIndex, "-", nFolderCount.ToString)
            Else
                sFolder = String.Format(lng.STB_FolderIndex, (nFolderIndex + 1).ToString, nFolderCount.ToString)
            End If
        Else
            sFolder = ""
        End If

        stbValidation.Panels("Folder").Text = sFolder
        BatchLogging.Log(LogLevels.LL_Debug, "frmVerification.SetStatusbarFolderIndex",
            $"Folder Index: {nFolderCount}", 0, False)

    End Sub

    ''' <summary>
    ''' A negative index shows "-" and also resets the page panel to "-/-" through a count of 0.
    ''' Unlike folders, a document count of 0 is still formatted.
    ''' </summary>
    Private Sub SetStatusbarDocumentIndex(ByVal nDocIndex As Integer, ByVal nDocCount As Integer)

        Dim sDoc As String

        If nDocIndex < 0 Then
            sDoc = String.Format(lng.STB_DocIndex, "-", nDocCount.ToString)
            SetStatusbarPageIndex(0, 0)
        Else
            sDoc = String.Format(lng.STB_DocIndex, (nDocIndex + 1).ToString, nDocCount.ToString)
        End If

        stbValidation.Panels("Document").Text = sDoc
        BatchLogging.Log(LogLevels.LL_Debug, "frmVerification.SetStatusbarDocumentIndex",
            $"Document Index: {nDocCount}", 0, False)

    End Sub

    ''' <summary>
    ''' A negative page index is clamped to 0, so it displays as page 1. Example: index -1 of 4
    ''' shows "1" of "4". A count of 0 or less shows "-/-".
    ''' </summary>
    Private Sub SetStatusbarPageIndex(ByVal nPageIndex As Integer, ByVal nPageCount As Integer)

        Dim sPage As String

        If nPageCount > 0 Then
            If nPageIndex < 0 Then
                nPageIndex = 0
            End If

            sPage = String.Format(lng.STB_PageIndex, (nPageIndex + 1).ToString, nPageCount.ToString)
        Else
            sPage = "-/-"
        End If

        stbValidation.Panels("Page").Text = sPage
        BatchLogging.Log(LogLevels.LL_Debug, "frmVerification.SetStatusbarPageIndex",
            $"Page Index: {nPageCount}", 0, False)

    End Sub

    Friend Sub SetStatusbarNotVerifiedDocCount(ByVal nCount As Integer)

        Dim sCount As String

        sCount = String.Format(lng.STB_InvalidDocs, nCount.ToString)

        stbValidation.Panels("Invalid").Text = sCount
        BatchLogging.Log(LogLevels.LL_Debug, "frmVerification.SetStatusbarNotVerifiedDocCount",
            $"Not verified document: {nCount}", 0, False)

    End Sub

    ''' <summary>
    ''' Only the batch-related panels are cleared. Panel 0, which holds the info message, is left as
    ''' it is.
    ''' </summary>
    Friend Sub StatusbarClearBatchInfo()

        stbValidation.Panels("Folder").Text = ""
        stbValidation.Panels("Document").Text = ""
        stbValidation.Panels("Page").Text = ""
        stbValidation.Panels("Invalid").Text = ""

    End Sub

    Private Sub m_oProject_ShowScriptWindow()
        m_Script.ShowScriptWindow(m_oProject, "SOFTWARE\Galtarix\Transformation\4.0\Verification")
    End Sub

    ''' <summary>
    ''' Pumps messages only while the script window is visible, so script runs without that window
    ''' keep the UI thread to themselves.
    ''' </summary>
    Private Sub m_oProject_DoEvents()
        If m_Script.Visible Then
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Only the "Batch" pane affects the BatchContent tool: Close unchecks it and Pin checks it.
    ''' Any other pane button leaves the tool as it is.
    ''' </summary>
    Private Sub dockVal_AfterPaneButtonClick(sender As Object, e As Infragistics.Win.UltraWinDock.PaneButtonEventArgs) Handles dockVal.AfterPaneButtonClick

        ' 4.0: synchronize state of ToggleTool "Contents" in internal Toolbar with
        ' state of Docking Pane "Batch", that means uncheck Tool if Docking Pane Batch is closed; handle both cases (close/pin)

        Dim sKey As String
        sKey = e.Pane.Key
        If sKey = "Batch" Then
            Dim stbContent As Infragistics.Win.UltraWinToolbars.StateButtonTool
            stbContent = CType(Toolbars.Tools("BatchContent"), Infragistics.Win.UltraWinToolbars.StateButtonTool)
            If e.Button = Infragistics.Win.UltraWinDock.PaneButton.Close Then
                stbContent.Checked = False
            ElseIf e.Button = Infragistics.Win.UltraWinDock.PaneButton.Pin Then
                stbContent.Checked = True
            End If
        End If

    End Sub


    ''' <summary>
    ''' Only the first column's text is set for a batch node, and its cell pictures are left
    ''' unchanged.
    ''' </summary>
    Private Sub BatchView1_BatchInsertedIDispatch(ByVal oXBatchFolder As CscXFolder, ByRef sColumnText As String(), ByRef oCellPictures As Object()) Handles BatchView1.BatchInsertedIDispatch

        sColumnText(0) = oXBatchFolder.Displayname

    End Sub

    ''' <summary>
    ''' When rows are built, the rejected icon is restored from the mailroom document's state, so
    ''' rejections stay visible after the tree is rebuilt.
    ''' </summary>
    Private Sub BatchView1_DocumentInsertedDispatch(ByVal oXDocInfo As CscXDocInfo, ByRef sColumnText As String(), ByRef oCellPictures() As Object) Handles BatchView1.DocumentInsertedIDispatch

        BatchLogging.Log(LogLevels.LL_Debug, "frmVerification.BatchView1_DocumentInsertedDispatch", "START Document inserted", 0, False)

        sColumnText(0) = oXDocInfo.Displayname
        If MailroomBatch.GetMailroomDocByGUID(oXDocInfo.XValues("__DOCGUID")).IsRejected Then
            oCellPictures(0) = Ico_Rejected
        End If

        sColumnText(0) = oXDocInfo.Displayname


        BatchLogging.Log(LogLevels.LL_Debug, "frmVerification.BatchView1_DocumentInsertedDispatch", "END   Document inserted", 0, False)

    End Sub

    ''' <summary>
    ''' A negative index means no document is current: first and previous are disabled, while next
    ''' and last stay enabled if any documents exist. Example: index 0 of 3 disables first and
    ''' previous, and index 2 of 3 disables next and last.
    ''' </summary>
    Private Sub BatchView1_DocumentNavigation(ByVal nDocumentIndex As Integer, ByVal nDocumentCount As Integer) Handles BatchView1.DocumentNavigation

        If nDocumentIndex < 0 Then
            Toolbars.Tools("FirstDocument").SharedProps.Enabled = False
            Toolbars.Tools("PreviousDocument").SharedProps.Enabled = False
            Toolbars.Tools("NextDocument").SharedProps.Enabled = nDocumentCount > 0
            Toolbars.Tools("LastDocument").SharedProps.Enabled = nDocumentCount > 0
        Else
            Toolbars.Tools("FirstDocument").SharedProps.Enabled = nDocumentIndex > 0
            Toolbars.Tools("PreviousDocument").SharedProps.Enabled = nDocumentIndex > 0
            Toolbars.Tools("NextDocument").SharedProps.Enabled = nDocumentIndex + 1 < nDocumentCount
            Toolbars.Tools("LastDocument").SharedProps.Enabled = nDocumentIndex + 1 < nDocumentCount
        End If
        Toolbars.Tools("GoToDocument").SharedProps.Enabled = nDocumentCount > 0

        UpdateDocumentStateTools()

        SetStatusbarDocumentIndex(nDocumentIndex, nDocumentCount)

    End Sub

    Private Sub BatchView1_FolderInsertedIDispatch(ByVal oXFolder As CscXFolder, ByRef sColumnText As String(), ByRef oCellPictures() As Object) Handles BatchView1.FolderInsertedIDispatch

        sColumnText(0) = oXFolder.Displayname

    End Sub

    ''' <summary>
    ''' Uses the same rules as document navigation, applied to folders. A negative index enables
    ''' next and last only when folders exist, and the status bar then shows "-".
    ''' </summary>
    Private Sub BatchView1_FolderNavigation(ByVal nFolderIndex As Integer, ByVal nFolderCount As Integer) Handles BatchView1.FolderNavigation

        If nFolderIndex < 0 Then
            Toolbars.Tools("FirstFolder").SharedProps.Enabled = False
            Toolbars.Tools("PreviousFolder").SharedProps.Enabled = False
            Toolbars.Tools("NextFolder").SharedProps.Enabled = nFolderCount > 0
            Toolbars.Tools("LastFolder").SharedProps.Enabled = nFolderCount > 0
        Else
            Toolbars.Tools("FirstFolder").SharedProps.Enabled = nFolderIndex > 0
            Toolbars.Tools("PreviousFolder").SharedProps.Enabled = nFolderIndex > 0
            Toolbars.Tools("NextFolder").SharedProps.Enabled = nFolderIndex + 1 < nFolderCount
            Toolbars.Tools("LastFolder").SharedProps.Enabled = nFolderIndex + 1 < nFolderCount
        End If

        SetStatusbarFolderIndex(nFolderIndex, nFolderCount)

    End Sub
End Class
