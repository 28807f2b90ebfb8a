Imports System.ComponentModel
Imports Galtarix.Capture.Backend
Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Capture.Modules.Ui
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Mailroom.ClientLogic
Imports Galtarix.Mailroom.Common
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Shared
Imports Infragistics.Win.UltraWinToolbars
Imports lng = Galtarix.Capture.Validation.Module.My.Resources.frmValidation_lng

''' <summary>
''' The tools of the window that open dialogs or change the batch: the auto-foldering, go to a document by its number,
''' reject and unreject the document or page selected in the batch tree (with a note), the page's properties, the
''' settings, the language and the help.
''' </summary>
Partial Public Class frmValidation

    Private Const nCONTEXTID_REJECT As Integer = 4004
    Private Const nCONTEXTID_PAGEPROPERTIES As Integer = 4003

#Region "Batch"

    ''' <summary>
    ''' The project sorts the batch's documents into folders, with Edit batch switched on while it runs (then as the
    ''' user had it); what it changed goes back to the host's batch, and the batch tree shows the batch again at its next
    ''' invalid document.
    ''' </summary>
    Private Sub OnAutoFoldering()
        If _batchManagement.ActiveBatch Is Nothing Then Return
        Dim btnEditBatch As StateButtonTool = CType(utmVal.Tools("EditBatch"), StateButtonTool)
        Dim bEditBatchChecked As Boolean = btnEditBatch.Checked
        Dim oModInfo As ModifiedInfo = Nothing
        btnEditBatch.Checked = True
        Cursor = Cursors.WaitCursor
        Try
            SaveDocument()
            Global.Galtarix.Capture.Mailroom.BatchData.Main.PerformAutoFoldering(_project, _batchManagement.ActiveBatch, oModInfo)
            BatchLogging.Log(LogLevels.Debug, "OnAutoFoldering", String.Format(lng.Info_AutoFolderingBatchStructureModified, oModInfo.BatchStructureModified))
            BatchLogging.Log(LogLevels.Debug, "OnAutoFoldering", String.Format(lng.Info_AutoFolderingFolderFieldsModified, oModInfo.FolderFieldsModified))
            BatchLogging.Log(LogLevels.Debug, "OnAutoFoldering", String.Format(lng.Info_AutoFolderingDocumentsStructureModified, oModInfo.DocumentsStructureModified))
            BatchLogging.Log(LogLevels.Debug, "OnAutoFoldering", String.Format(lng.Info_AutoFolderingDocumentFieldsModified, oModInfo.DocumentFieldsModified))
            BatchLogging.Log(LogLevels.Debug, "OnAutoFoldering", String.Format(lng.Info_AutoFolderingDocumentClassChanged, oModInfo.DocumentClassChanged))
            ' The tree is built again from the batch because auto-foldering may have moved documents between folders.
            BatchView1.InitBatch(_batchManagement.ActiveBatch.XRootFolder, _project)
            If Not ShowNextInvalidDocument() Then ShowDocument(0)
        Catch objException As Exception
            BatchLogging.Log(LogLevels.Error, "OnAutoFoldering", objException.Message & objException.StackTrace)
            MessageBox.Show(objException.Message, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            btnEditBatch.Checked = bEditBatchChecked
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Documents"

    ''' <summary>Asks for a document's number (1 the first) and shows that document.</summary>
    Private Sub GoToDocument()
        If BatchView1.XRootFolder() Is Nothing Then Return
        Dim sInput As String = InputDialog.InputBox(lng.Number, lng.Goto_Document, "1")
        If sInput.Length = 0 Then Return
        Dim nDocument As Integer
        If Not Integer.TryParse(sInput, nDocument) Then
            MessageBox.Show(lng.Only_numeric_values_are_allowed, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf nDocument < 1 OrElse nDocument > BatchView1.XRootFolder().GetTotalDocumentCount() Then
            MessageBox.Show(lng.Invalid_document_index, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ShowDocument(nDocument - 1)
        End If
    End Sub

#End Region

#Region "Reject"

    ''' <summary>The batch's document of the document or page selected in the batch tree; Nothing where none is.</summary>
    Private Function SelectedMailroomDocument() As MailroomDocument
        If _batchManagement.ActiveBatch Is Nothing OrElse BatchView1.XDocInfo Is Nothing OrElse Not (BatchView1.IsDocumentSelected OrElse BatchView1.IsPageSelected) Then Return Nothing
        Return _batchManagement.ActiveBatch.GetMailroomDocByGUID(CType(BatchView1.XDocInfo.XValues.ItemByName("__DOCGUID"), ICscXValue).Value)
    End Function

    ''' <summary>Rejects the selected document or page with the note that the user writes or picks.</summary>
    Private Sub Reject()
        Dim oMailDoc As MailroomDocument = SelectedMailroomDocument()
        If oMailDoc Is Nothing Then Return
        Dim sNote As String = String.Empty
        Using dlgReject As New dlgRejectNote
            AddHandler dlgReject.ShowHelp, AddressOf ShowHelp
            If Not dlgReject.ShowRejectDialog(Me, RejectionNotes(), sNote, RegRoot & "\Validation", m_IOEM.MsgBoxTitle, String.Empty, nCONTEXTID_REJECT) Then Return
        End Using
        If BatchView1.IsPageSelected Then
            CType(oMailDoc.Page(BatchView1.PageIndex + 1), MailroomPage).Reject(sNote)
            _reportingSession.RejectPage(oMailDoc.XDocInfo.GUID, oMailDoc.XDocInfo.PageGUID(BatchView1.PageIndex), sNote)
        Else
            oMailDoc.Reject(sNote)
            _reportingSession.RejectDocument(oMailDoc.XDocInfo.GUID, sNote)
        End If
        UpdateRejectTools()
    End Sub

    ''' <summary>Takes the rejection of the selected document or page back.</summary>
    Private Sub Unreject()
        Dim oMailDoc As MailroomDocument = SelectedMailroomDocument()
        If oMailDoc Is Nothing Then Return
        If BatchView1.IsPageSelected Then
            CType(oMailDoc.Page(BatchView1.PageIndex + 1), MailroomPage).Unreject()
            _reportingSession.UnrejectPage(oMailDoc.XDocInfo.GUID, oMailDoc.XDocInfo.PageGUID(BatchView1.PageIndex))
        Else
            oMailDoc.Unreject()
            _reportingSession.UnrejectDocument(oMailDoc.XDocInfo.GUID)
        End If
        UpdateRejectTools()
    End Sub

    ''' <summary>Reject serves a selected document or page that is not rejected, Unreject one that is.</summary>
    Private Sub UpdateRejectTools()
        Dim oMailDoc As MailroomDocument = SelectedMailroomDocument()
        Dim bRejected As Boolean = oMailDoc IsNot Nothing AndAlso If(BatchView1.IsPageSelected, oMailDoc.Page(BatchView1.PageIndex + 1).IsRejected, oMailDoc.IsRejected)
        utmVal.Tools("Reject").SharedProps.Enabled = oMailDoc IsNot Nothing AndAlso Not bRejected
        utmVal.Tools("Unreject").SharedProps.Enabled = bRejected
    End Sub

    ''' <summary>The rejection notes of the capture host's configuration for validation, else the default ones.</summary>
    Private Shared Function RejectionNotes() As List(Of String)
        Dim notes As IDictionary(Of String, IEnumerable(Of String)) = CaptureBackend.Default.Configuration.RejectionNotes
        If notes.ContainsKey(ModuleId) AndAlso notes(ModuleId).Any() Then Return notes(ModuleId).ToList()
        Return Global.Galtarix.Capture.Mailroom.Common.DefaultRejectionNotes.GetRejectionNotes(ModuleId)
    End Function

#End Region

#Region "Dialogs"

    ''' <summary>The properties of the selected page's image file.</summary>
    Private Sub OnShowPageProperties()
        If _document Is Nothing OrElse Not BatchView1.IsPageSelected Then Return
        Dim nSourceFile As Integer = _document.CDoc.Pages.ItemByIndex(BatchView1.PageIndex).IndexOfSourceFile
        Using dlgPageProperties As New dlgPageProperties
            AddHandler dlgPageProperties.ShowHelp, AddressOf ShowHelp
            dlgPageProperties.ShowPageProperties(_document.CDoc.SourceFiles.ItemByIndex(nSourceFile).FileName, m_IOEM.MsgBoxTitle, String.Empty, nCONTEXTID_PAGEPROPERTIES)
        End Using
    End Sub

    ''' <summary>
    ''' The batch settings of validation (closing, opening and polling for batches); OK saves them and hands them to the
    ''' batch management.
    ''' </summary>
    Private Sub OnShowSettings()
        Dim settings As New BatchSettingsBase(RegRoot, "Validation")
        Dim okButton As New Button With {.Name = "btnOK", .Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        Dim cancelButton As New Button With {.Name = "btnCancel", .Text = "Cancel", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Bottom}
        Using dlgSettings As New Form With {.Text = lng.MenuSettings, .AcceptButton = okButton, .CancelButton = cancelButton,
                                            .ClientSize = New Size(360, 260), .StartPosition = FormStartPosition.CenterParent}
            dlgSettings.Controls.AddRange(New Control() {New PropertyGrid With {.Name = "pgdSettings", .Dock = DockStyle.Fill, .SelectedObject = settings,
                                                                                 .ToolbarVisible = False, .PropertySort = PropertySort.NoSort},
                                                         okButton, cancelButton})
            If dlgSettings.ShowDialog(Me) = DialogResult.OK Then
                settings.Save()
                _batchManagement.SetBatchSettings(settings)
            End If
        End Using
    End Sub

    Private Sub ShowLanguageDialog()
        Using dlgLanguage As New dlgSelectLanguage
            AddHandler dlgLanguage.ShowHelp, AddressOf ShowHelp
            dlgLanguage.DisplayLanguageDialog(Me, RegRoot & "\Languages", RegRoot, m_IOEM.MsgBoxTitle, m_IOEM.ShowLanguageLink)
        End Using
    End Sub

    ''' <summary>The module's web help at a topic (0: its start page).</summary>
    Private Sub ShowHelp(ByVal topicId As Integer)
        modHelp.ShowWebHelp(topicId, m_IOEM.ModuleShortcutName, Global.Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(m_IOEM.RegSection), "HelpRootPath", m_IOEM.MsgBoxTitle)
    End Sub

#End Region

End Class
