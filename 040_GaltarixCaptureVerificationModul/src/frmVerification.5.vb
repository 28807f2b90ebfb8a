' Drives the verification form's toolbar, status bar and dialogs. Commands are enabled or disabled
' according to whether a batch is loaded, whether the view is being activated and what is selected
' in the batch view. The toolbar layout is saved to and loaded from a per-user XML file. The
' current document, page, folder or root folder's reject note or error description is shown in the
' status bar. InitGUI sets the batch-level tools first and then calls EnableDisableScriptMenu and
' InternalUpdateFieldCommands, so the field commands always reflect the latest activation and
' selection. The methods share MailroomBatch, the BatchView1 selection, m_oUserSettings,
' m_oBatchSettings and TimerPolling; OnShowSettings stops the polling timer while its dialog is
' open.
#Region "Namespaces"
Imports System.ComponentModel
Imports System.IO
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Capture.Mailroom.Common.Logging
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Capture.Modules.Ui
Imports Galtarix.Shared
Imports Galtarix.Validation
Imports Galtarix.Verification
Imports Galtarix.Cascade.Project
#End Region

Partial Public Class frmVerification
  Inherits System.Windows.Forms.Form

#Region "Members"

#Region "Members - Batches"
#End Region


#Region "Members - User"
#End Region

#Region "Members - GUI"
#End Region

#Region "Component - My Members"
#End Region

#End Region

#Region "GUI"
  ''' <summary>
  ''' When deactivating, the current document is removed from the verification control and every
  ''' folder, document and page tool is disabled. Activation leaves those navigation tools as they
  ''' were and only sets the shared tools below. For example, bActivate=False with a batch loaded
  ''' and m_bScriptVisible=False disables both CloseBatch and SuspendBatch.
  ''' </summary>
  Friend Sub InitGUI(ByVal bActivate As Boolean, ByVal sInfo As String)
    If Not bActivate Then
      Me.CtlVerification1.RemoveCurrentDocument()
      Me.CtlVerification1.Visible = False

      Me.Toolbars.Tools("FirstFolder").SharedProps.Enabled = False
      Me.Toolbars.Tools("PreviousFolder").SharedProps.Enabled = False
      Me.Toolbars.Tools("NextFolder").SharedProps.Enabled = False
      Me.Toolbars.Tools("LastFolder").SharedProps.Enabled = False

      Me.Toolbars.Tools("FirstDocument").SharedProps.Enabled = False
      Me.Toolbars.Tools("PreviousDocument").SharedProps.Enabled = False
      Me.Toolbars.Tools("NextDocument").SharedProps.Enabled = False
      Me.Toolbars.Tools("LastDocument").SharedProps.Enabled = False
      Me.Toolbars.Tools("GoToDocument").SharedProps.Enabled = False
      Me.Toolbars.Tools("Reject").SharedProps.Enabled = False
      Me.Toolbars.Tools("Unreject").SharedProps.Enabled = False

      Me.Toolbars.Tools("FirstPage").SharedProps.Enabled = False
      Me.Toolbars.Tools("PreviousPage").SharedProps.Enabled = False
      Me.Toolbars.Tools("NextPage").SharedProps.Enabled = False
      Me.Toolbars.Tools("LastPage").SharedProps.Enabled = False
      Me.Toolbars.Tools("PageProperties").SharedProps.Enabled = False
      Me.Toolbars.Tools("AutomaticZoom").SharedProps.Enabled = False
      Me.Toolbars.Tools("ShowAnnotations").SharedProps.Enabled = False
      Me.Toolbars.Tools("InsertAnnotation").SharedProps.Enabled = False
    End If

    ' Computed once and reused for the batch commands and the annotation block, so both see the
    ' same batch state.
    Dim bHasBatch As Boolean = (Not MailroomBatch Is Nothing)
    If bActivate Then
      Me.Toolbars.Tools("CloseBatch").SharedProps.Enabled = bHasBatch
      Me.Toolbars.Tools("SuspendBatch").SharedProps.Enabled = bHasBatch
    Else
      ' Batch should only be closed manually in full mode!
      Me.Toolbars.Tools("CloseBatch").SharedProps.Enabled = bHasBatch AndAlso m_bScriptVisible
      Me.Toolbars.Tools("SuspendBatch").SharedProps.Enabled = bHasBatch And m_bScriptVisible
    End If

    Me.Toolbars.Tools("ZoomIn").SharedProps.Enabled = bActivate
    Me.Toolbars.Tools("ZoomOut").SharedProps.Enabled = bActivate
    Me.Toolbars.Tools("BestFit").SharedProps.Enabled = bActivate
    ' Show Annotations only if available
    If bHasBatch Then
      ' This runs for activation and deactivation alike. On deactivation it re-enables the
      ' annotation tools disabled above whenever the batch allows annotations. The Checked state
      ' mirrors the permission, so annotations start visible whenever they are allowed.
      Me.Toolbars.Tools("ShowAnnotations").SharedProps.Enabled = MailroomBatch.VerAllowAnnotations
      Me.Toolbars.Tools("InsertAnnotation").SharedProps.Enabled = MailroomBatch.VerAllowAnnotations
      DirectCast(Me.Toolbars.Tools("ShowAnnotations"), StateButtonTool).Checked = MailroomBatch.VerAllowAnnotations
    End If
    ' These tools need activation and batch editing to be off. AutomaticZoom, disabled in the
    ' deactivation block, is recomputed here with the same rule.
    Me.Toolbars.Tools("Display Color Image").SharedProps.Enabled = bActivate And Not Me.BatchView1.AllowBatchEditing
    Me.Toolbars.Tools("Viewer").SharedProps.Enabled = bActivate And Not Me.BatchView1.AllowBatchEditing
    Me.Toolbars.Tools("AutomaticZoom").SharedProps.Enabled = bActivate And Not Me.BatchView1.AllowBatchEditing

    EnableDisableScriptMenu(bActivate)

    ' Activating with neither a document nor a page selected keeps field navigation off. Otherwise
    ' the field commands follow bActivate, so deactivation always disables them.
    If bActivate And (Not Me.BatchView1.IsDocumentSelected And Not Me.BatchView1.IsPageSelected) Then
      ' Disable field commands in case no document is selected.
      InternalUpdateFieldCommands(False)
    Else
      InternalUpdateFieldCommands(bActivate)
    End If
  End Sub


#Region "GUI - Toolbar"
  ''' <summary>
  ''' A layout is loaded only when the user settings path is non-empty and the versioned file
  ''' exists. Any exception is logged as a warning and the current layout is kept.
  ''' </summary>
  Private Sub LoadToolbarSettings()
    ApplicationLogger.LogDebug(NameOf(frmVerification), "LoadToolbarSettings", "Load toolbar settings", MethodStartEnd.MethodStart)

    Try
      If Len(Main.UserSettingsPath) > 0 Then
        Dim sDatei As String = Path.Combine(Main.UserSettingsPath, GetToolbarFilename())
        If File.Exists(sDatei) Then
          Me.Toolbars.LoadFromXml(sDatei)
        End If
      End If
    Catch ex As Exception
      ApplicationLogger.LogWarning(NameOf(frmVerification), "LoadToolbarSettings", $"Exception: {ex.Message}", MethodStartEnd.None)
    End Try

    ApplicationLogger.LogDebug(NameOf(frmVerification), "LoadToolbarSettings", "Load toolbar settings", MethodStartEnd.MethodEnd)
  End Sub

  Private Sub SaveToolbarSettings()
    ApplicationLogger.LogDebug(NameOf(frmVerification), "SaveToolbarSettings", "Save toolbar settings", MethodStartEnd.MethodStart)

    ' Nothing is written unless the toolbar was changed. The flag is cleared only after SaveAsXml
    ' returns, so a failed save leaves it set and the next call tries again.
    If m_bToolbarChanged Then
      Try
        If Len(Main.UserSettingsPath) > 0 Then
          Dim sFile As String = Path.Combine(Main.UserSettingsPath, GetToolbarFilename())

          If File.Exists(sFile) Then
            ' The old file is removed through HighAvailability.TryFileOperation before the new
            ' layout is written under the same name.
            HighAvailability.TryFileOperation(Sub() File.Delete(sFile))
          End If
          Me.Toolbars.SaveAsXml(sFile, True)
          m_bToolbarChanged = False
        End If
      Catch ex As Exception
        ApplicationLogger.LogWarning(NameOf(frmVerification), "SaveToolbarSettings", $"Exception: {ex.Message}", MethodStartEnd.None)
      End Try
    End If

    ApplicationLogger.LogDebug(NameOf(frmVerification), "SaveToolbarSettings", "Save toolbar settings", MethodStartEnd.MethodEnd)
  End Sub

  Private Shared Function GetToolbarFilename() As String
    ' The version number is part of the name, so LoadToolbarSettings only finds layouts saved
    ' under the current version; files with another number are not looked up.
    Return FILE_VERIFICATIONTOOLBAR & FILE_VERIFICATIONTOOLBAR_VERSION.ToString & ".xml"
  End Function

  Private Shared Function GetDockingFilename() As String
    ' The docking file name always carries the fixed suffix 1.
    Return FILE_VERIFICATIONDOCKING & 1.ToString() & ".xml"
  End Function

#End Region

  Friend Sub UpdateNotVerifiedDocumentCount()
    Try
      ' PartialBatchReleaseResolved is passed to the count. If no batch is loaded, the null
      ' reference raises an exception, which is only logged, so the status bar keeps its previous
      ' count.
      SetStatusbarNotVerifiedDocCount(MailroomBatch.NotVerifiedDocumentCount(MailroomBatch.PartialBatchReleaseResolved))
    Catch ex As Exception
      ApplicationLogger.LogWarning(NameOf(frmVerification), "UpdateNotVerifiedDocumentCount", $"Exception: {ex.Message}", MethodStartEnd.None)
    End Try
  End Sub

  ''' <summary>
  ''' The first non-null source wins: selected document, then folder, then root folder. If none is
  ''' set, the status bar text is left unchanged. The reject commands are changed only in the
  ''' document branch.
  ''' </summary>
  Private Sub UpdateRejectNotes()
    BatchLogging.Log(LogLevels.Detail, "frmVerification.UpdateRejectNotes", "START Updating Rejection Notes", 0, False)
    'if a document is selected in the batch view then we need to get and set the note
    If Not Me.BatchView1.XDocInfo Is Nothing Then
      'See if only one document is selected
      If Me.BatchView1.GetSelectionCount() = 1 Then
        ' The mailroom document is found through the "__DOCGUID" value stored on the selected
        ' XDocInfo.
        Dim oMailroomDoc As MailroomDocument = MailroomBatch.GetMailroomDocByGUID(Me.BatchView1.XDocInfo.XValues.Item("__DOCGUID"))
        If Not oMailroomDoc Is Nothing Then
          'Get the page level note if there is one, otherwise
          'get the document level note if there is one.
          If (Me.BatchView1.PageIndex > -1) Then
            'Get the underlying mailroom page to look at the reject note
            Dim oMailroomPage As MailroomPage = ConvertPage(Me.BatchView1.PageIndex, oMailroomDoc)
            'For selected page enable or disable reject/unreject
            Me.Toolbars.Tools("Reject").SharedProps.Enabled = Not oMailroomPage.IsRejected
            Me.Toolbars.Tools("Unreject").SharedProps.Enabled = oMailroomPage.IsRejected
            'For current selected page, set the note if there is one
            If oMailroomPage.IsRejected Then
              SetStatusbarInfoMessage(My.Resources.frmVerification_lng.STB_PageRejectNote & " " & oMailroomPage.RejectNote)
            Else
              'We will now see if the parent document has a rejected note.
              If oMailroomDoc.IsRejected Then
                SetStatusbarInfoMessage(My.Resources.frmVerification_lng.STB_DocumentRejectNote & " " & oMailroomDoc.RejectNote)
              Else
                SetStatusbarInfoMessage("")
              End If
            End If
          Else
            'For selected document enable or disable reject/unreject
            Me.Toolbars.Tools("Reject").SharedProps.Enabled = Not oMailroomDoc.IsRejected
            Me.Toolbars.Tools("Unreject").SharedProps.Enabled = oMailroomDoc.IsRejected

            If oMailroomDoc.IsRejected Then
              SetStatusbarInfoMessage(My.Resources.frmVerification_lng.STB_DocumentRejectNote & " " & oMailroomDoc.RejectNote)
            Else
              Dim sErrorDescription As String = oMailroomDoc.XDocInfo.XDocument.ErrorDescription

              ' A validation error is shown only while the document is unverified and the
              ' description is non-empty; otherwise the status text is cleared.
              If Len(sErrorDescription) > 0 AndAlso Not oMailroomDoc.XDocInfo.Verified Then
                SetStatusbarInfoMessage(sErrorDescription)
              Else
                SetStatusbarInfoMessage("")
              End If
            End If
          End If
        Else
          'we have a value in activemqdoc but not a mailroom doc, something got screwed up
          'for safety we allow reject or unreject
          Me.Toolbars.Tools("Reject").SharedProps.Enabled = True
          Me.Toolbars.Tools("Unreject").SharedProps.Enabled = True
        End If
      Else
        'changed behavior of enabled to TRUE
        SetStatusbarInfoMessage("")
        ' With several items selected, the status text is cleared and both Reject and Unreject are
        ' enabled whatever the individual reject states are.
        Me.Toolbars.Tools("Reject").SharedProps.Enabled = True
        Me.Toolbars.Tools("Unreject").SharedProps.Enabled = True
      End If
    ElseIf Not Me.BatchView1.XFolder Is Nothing Then
      ' Folder errors appear only when the folder is invalid, has a description and is not yet
      ' verified. The root folder branch below uses the same three conditions.
      If Not Me.BatchView1.XFolder.Valid AndAlso Len(Me.BatchView1.XFolder.ErrorDescription) > 0 AndAlso Not Me.BatchView1.XFolder.Verified Then
        SetStatusbarInfoMessage(My.Resources.frmVerification_lng.STB_FolderErrorDescription & " " & Me.BatchView1.XFolder.ErrorDescription)
      Else
        SetStatusbarInfoMessage("")
      End If
    ElseIf Not Me.BatchView1.XRootFolder Is Nothing Then
      If Not Me.BatchView1.XRootFolder.Valid AndAlso Len(Me.BatchView1.XRootFolder.ErrorDescription) > 0 AndAlso Not Me.BatchView1.XRootFolder.Verified Then
        SetStatusbarInfoMessage(My.Resources.frmVerification_lng.STB_BatchErrorDescription & " " & Me.BatchView1.XRootFolder.ErrorDescription)
      Else
        SetStatusbarInfoMessage("")
      End If
    End If
    BatchLogging.Log(LogLevels.Detail, "frmVerification.UpdateRejectNotes", "END   Updating Rejection Notes", 0, False)
  End Sub
#End Region

#Region "GUI - Commands"
  ''' <summary>
  ''' The four field tools always switch together.
  ''' </summary>
  Private Sub InternalUpdateFieldCommands(ByVal bEnabled As Boolean)
    Me.Toolbars.Tools("NextField").SharedProps.Enabled = bEnabled
    Me.Toolbars.Tools("PreviousField").SharedProps.Enabled = bEnabled
    Me.Toolbars.Tools("NextNotVerifiedField").SharedProps.Enabled = bEnabled

    Me.Toolbars.Tools("SetFieldToNotVerified").SharedProps.Enabled = bEnabled
  End Sub
#End Region

#Region "GUI - Dialogs"
  Private Sub OnShowPageProperties()
    ' A negative PageIndex means no page is selected, and nothing happens. Otherwise the page's
    ' IndexOfSourceFile is used to look up the image file whose path the dialog shows.
    If Me.BatchView1.PageIndex >= 0 Then
      Dim oXDoc As CscXDocument = Me.BatchView1.XDocInfo.XDocument

      Dim nIndexOfSourcefile As Integer = oXDoc.CDoc.Pages.ItemByIndex(Me.BatchView1.PageIndex).IndexOfSourceFile
      Dim sPath As String = oXDoc.CDoc.SourceFiles.ItemByIndex(nIndexOfSourcefile).FileName

      Dim dlgPageProperties As New dlgPageProperties
      ' The help handler is attached only for the dialog's lifetime and removed before disposal.
      AddHandler dlgPageProperties.ShowHelp, AddressOf Main._oem.ShowHelp
      dlgPageProperties.ShowPageProperties(sPath, Main._oem.MsgBoxTitle, Main._oem.PrivateFolder, nCONTEXTID_PAGEPROPERTIES)
      RemoveHandler dlgPageProperties.ShowHelp, AddressOf Main._oem.ShowHelp
      dlgPageProperties.Dispose()
    End If
  End Sub

  Private Sub OnShowSettings()
    ' Polling stays off while the dialog is open and is turned back on below only under the
    ' polling conditions.
    TimerPolling.Enabled = False

    SetStatusbarInfoMessage("")

    Dim bAllowScripting As Boolean = False
    If Not MailroomBatch Is Nothing Then
      ' Without a batch, scripting is treated as not allowed.
      bAllowScripting = MailroomBatch.VerAllowScripting
    End If

    Dim dlgSettings As New dlgSettings
    AddHandler dlgSettings.ShowHelp, AddressOf Main._oem.ShowHelp
    If dlgSettings.Start(Me, m_oBatchSettings, m_oUserSettings, bAllowScripting) = System.Windows.Forms.DialogResult.OK Then
      ' The new colours and mouse action reach the verification control only when the dialog
      ' returns OK.
      Me.CtlVerification1.ViewerHighlightColorNotVerified = m_oUserSettings.NotVerifiedViewerColorAsUINT32
      Me.CtlVerification1.ViewerHighlightColorVerified = m_oUserSettings.VerifiedViewerColorAsUINT32
      Me.CtlVerification1.TextColorVerified = m_oUserSettings.VerifiedTextColor
      Me.CtlVerification1.TextColorNotVerified = m_oUserSettings.NotVerifiedTextColor

      Me.CtlVerification1.DefaultLeftMouseAction = m_oUserSettings.DefaultLeftMouseAction

      If Not Me.m_oProject Is Nothing And Not MailroomBatch Is Nothing Then
        ' Script debugging requires both the user setting and the batch's scripting permission.
        Me.m_oProject.AllowScriptDebugging = m_oUserSettings.AllowScriptDebugging And MailroomBatch.VerAllowScripting
      End If

      EnableDisableScriptMenu(bAllowScripting)
    End If
    AddHandler dlgSettings.ShowHelp, AddressOf Main._oem.ShowHelp
    dlgSettings.Dispose()

    ' This runs whatever the dialog result was. The timer restarts only when polling and automatic
    ' opening are both on and no batch is active. RemainingSeconds starts at PollIntervall and the
    ' timer ticks every 1000 ms; in every other case it stays disabled from the start of this
    ' method.
    If m_oBatchSettings.PollToOpenBatch AndAlso m_oBatchSettings.OpenNextBatchAutomatically Then
      ' Only if poll is turned on and next empty batch should be opened automatically, start the polling timer if no batch is opened currently
      If Main.BatchManager.ActiveBatch Is Nothing Then
        RemainingSeconds = m_oBatchSettings.PollIntervall
        Me.TimerPolling.Interval = 1000
        Me.TimerPolling.Enabled = True
      End If
    End If
  End Sub

  Private Sub ShowLanguageDialog()
    Dim dlgSelectLanguage As New dlgSelectLanguage
    AddHandler dlgSelectLanguage.ShowHelp, AddressOf Main._oem.ShowHelp
    ' The two registry key paths, the message box title and the language-link flag are passed
    ' straight to the dialog.
    dlgSelectLanguage.DisplayLanguageDialog(Me, "SOFTWARE\Galtarix\Transformation\4.0\Languages", "SOFTWARE\Galtarix\Transformation\4.0", Main._oem.MsgBoxTitle, Main._oem.ShowLanguageLink)
    RemoveHandler dlgSelectLanguage.ShowHelp, AddressOf Main._oem.ShowHelp
    dlgSelectLanguage.Dispose()
  End Sub

  Private Sub OnShowScript()
    ' Both a project and a selected document are needed. The document's extraction class name
    ' selects the script shown in the project's script window.
    If Not Me.m_oProject Is Nothing AndAlso Not Me.BatchView1.XDocInfo Is Nothing Then
      Dim sScript As String = Me.BatchView1.XDocInfo.XDocument.ExtractionClass
      Me.m_oProject.ShowScriptWindow(sScript)
    End If
  End Sub
#End Region
End Class
