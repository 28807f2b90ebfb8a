' Routes the review form's toolbar and menu commands to the document review control or to
' batch-level actions on the form, and keeps the copy and paste tools enabled in line with the
' selection, the review clipboard and the batch's copy/paste permission. A click arrives in
' utmVal_ToolClick, is matched on its tool key, and after any copy or paste UpdateMenuItems
' re-applies the same gates that CanPaste uses. Shared flags on the form steer the flow:
' m_bIgnoreToolClicks drops clicks entirely, m_bSuppressMessage is raised only while GotoBatchNode
' navigates, and m_bOnInit is cleared only at the end of LoadUserSettings. frmDocReview_Load
' records the consistency-check setting and starts TimerStart, and frmDocReview_FormClosed tears
' down the script project and the script window.
Imports Galtarix.AC7.BatchData
Imports Galtarix.DocumentReview
Imports Galtarix.ProjectExtension
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.Project
Imports Galtarix.DocumentReview.Classes
Imports Galtarix.AC7.BatchDef
Imports Galtarix.Mailroom.Common
Imports Galtarix.AC7.BatchData.Collections
Imports Galtarix.[Shared]
Imports Galtarix.Memphis.Viewer

Partial Public Class frmDocReview
  Inherits System.Windows.Forms.Form
  Implements IApplication

#Region "Member Variables"
  ''' <summary>
  ''' Script window form; while it is visible, page and document deletion from the toolbar are
  ''' skipped, and on form close it is closed if still shown and released.
  ''' </summary>
  Private WithEvents m_Script As frmScript
  ''' <summary>
  ''' Project that opens the script window for the "Show Script" command; on form close it is
  ''' cleared and its script engine deinitialized before the reference is dropped.
  ''' </summary>
  Private WithEvents m_oProject As CscProject

#End Region

#Region "Form Code & Event procedures"
  ''' <summary>
  ''' Several keys map to one action, so the same command is reachable from tools with suffixed keys
  ''' such as "ZoomIn", "ZoomIn2" and "ZoomIn3"; keys matching no case reach Case Else and act only
  ''' if they belong to the "custom" popup menu.
  ''' </summary>
  Private Sub utmVal_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles utmVal.ToolClick
    ' ignore click on the toolbar item during shortcut
    If m_bIgnoreToolClicks Then Exit Sub

    ' Paired with the "end" entry at the bottom; a click dropped by the ignore flag above logs
    ' neither.
    LogDebug(Logger.ErrorTypes.TE_METHODS_ENTRY_EXIT, "ToolClick", String.Format("ToolClick {0} - start", e.Tool.Key), 0)

    Dim oCustomMenuTool As PopupMenuTool
    Select Case e.Tool.Key
      Case "Reclassify", "Reclassify2"
        CtlDocumentReview1.ChangeClass()
      Case "OpenBatch"
        ' Timers are blocked for the duration of the call and unblocked once it returns; the same
        ' bracket is used around About, Help, Settings and the language dialog.
        BlockTimers()
        OpenBatch()
        UnblockTimers()
      Case "CloseBatch"
        ' The selection is moved to the batch node first, with messages suppressed, before the
        ' batch is closed or suspended.
        GotoBatchNode()
        ' When TerminateOnCloseBatch is False the batch is closed and the batch menu shown;
        ' otherwise the whole form is closed instead.
        If TerminateOnCloseBatch = False Then
          ' Close batch and show batch menu
          CloseBatch(True)
        Else
          Me.Close()
        End If
      Case "SuspendBatch"
        GotoBatchNode()
        SuspendBatch(False)
      Case "Exit"
        Me.Close()
      Case "Display Color Image...", "Display Color Image...2"
        OnDisplayColorImage()
      Case "ZoomIn", "ZoomIn2", "ZoomIn3"
        CtlDocumentReview1.ViewerZoomIn()
      Case "ZoomOut", "ZoomOut2", "ZoomOut3"
        CtlDocumentReview1.ViewerZoomOut()
      Case "ExpandAll", "ExpandAll2", "ExpandAll3"
        CtlDocumentReview1.ExpandAll()
      Case "CollapseAll", "CollapseAll2", "CollapseAll3"
        CtlDocumentReview1.CollapseAll()
      Case "DeletePage", "DeletePage2"
        ' While a combo box in the control has focus, the Delete shortcut is passed to that combo
        ' box and no page is deleted.
        If CtlDocumentReview1.IsComboBoxActive Then
          CtlDocumentReview1.SimulateDeleteKeyInComboBox()
          Exit Select
        End If
        If Not m_Script.Visible Then
          ' The status message is set before the operation and cleared to empty afterwards; the
          ' same pattern wraps split, merge and move.
          SetStatusbarInfoMessage(m_oResMgr.GetString("STB_DeletingPage"))
          CtlDocumentReview1.DeletePage()
          SetStatusbarInfoMessage(String.Empty)
        End If
      Case "DeleteDocument", "DeleteDocument2"
        If m_Script.Visible Then Exit Select
        SetStatusbarInfoMessage(m_oResMgr.GetString("STB_DeletingDocument"))
        CtlDocumentReview1.DeleteDocument(True)
        SetStatusbarInfoMessage(String.Empty)
      Case "BestFit", "BestFit2"
        CtlDocumentReview1.ViewerZoomMode(MpsZoomMode.BEST_FIT)
      Case "About"
        BlockTimers()
        m_IOEM.ShowAbout(Me, FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).FileVersion)
        UnblockTimers()
      Case "Contents"
        BlockTimers()
        modHelp.ShowHelp(0, 4000, System.Reflection.Assembly.GetEntryAssembly(), m_IOEM.MsgBoxTitle, Main.m_sPrivateFolder)
        UnblockTimers()
      Case "FirstDocument", "FirstDocument2"
        CtlDocumentReview1.GotoDocument(GotoOptions.FirstDocument)
      Case "PreviousDocument", "PreviousDocument2"
        CtlDocumentReview1.GotoDocument(GotoOptions.PreviousDocument)
      Case "NextDocument", "NextDocument2"
        CtlDocumentReview1.GotoDocument(GotoOptions.NextDocument)
      Case "LastDocument", "LastDocument2"
        CtlDocumentReview1.GotoDocument(GotoOptions.LastDocument)
      Case "NextProblem", "NextProblem2"
        CtlDocumentReview1.GotoDocument(GotoOptions.NextProblem)
      Case "PreviousProblem", "PreviousProblem2"
        CtlDocumentReview1.GotoDocument(GotoOptions.PrevProblem)
      Case "Reject", "Reject2"
        CtlDocumentReview1.RejectSelectedDocument()
      Case "Unreject", "Unreject2"
        CtlDocumentReview1.UnRejectSelectedDocument()
      Case "RotateLeft", "RotateLeft2"
        OnRotateLeft()
      Case "RotateRight", "RotateRight2"
        OnRotateRight()

      Case "Show Script"                'Admin properties only, so not controlled by a toolbar button
        m_oProject.ShowScriptWindow(String.Empty)

      Case "Settings"
        BlockTimers()
        OnShowSettings()
        UnblockTimers()
      Case "SelectLanguage"
        BlockTimers()
        ShowLanguageDialog()
        UnblockTimers()
      Case "Confirm", "Confirm2"
        CtlDocumentReview1.ConfirmDocumentClass()
      Case "Split", "Split2"
        SetStatusbarInfoMessage(m_oResMgr.GetString("STB_SplittingDocument"))
        CtlDocumentReview1.SplitBeforeCurrentPageInDocument()
        SetStatusbarInfoMessage(String.Empty)
      Case "MergeDocument", "MergeDocument2"
        SetStatusbarInfoMessage(m_oResMgr.GetString("STB_MergingDocument"))
        CtlDocumentReview1.MergeToPreviousDocument()
        SetStatusbarInfoMessage(String.Empty)
      Case "MergeSelectedDocuments", "MergeSelectedDocuments2"
        SetStatusbarInfoMessage(m_oResMgr.GetString("STB_MergingDocument"))
        CtlDocumentReview1.MergeSelected()
        SetStatusbarInfoMessage(String.Empty)
      ' A selected document is forced on its own; with no document selected, the whole folder is
      ' forced instead.
      Case "Force valid", "Force valid2"
        If CtlDocumentReview1.IsDocumentSelected() Then
          CtlDocumentReview1.ForceDocument()
        Else
          CtlDocumentReview1.ForceFolder()
        End If
      Case "Clear force valid", "Clear force valid2"
        If CtlDocumentReview1.IsDocumentSelected() Then
          CtlDocumentReview1.UnForceDocument()
        Else
          CtlDocumentReview1.UnForceFolder()
        End If
      Case "MoveToBeginDocument", "MoveToBeginDocument2"
        SetStatusbarInfoMessage(m_oResMgr.GetString("STB_MovingDocument"))
        CtlDocumentReview1.MoveDocumentTo(MoveOptions.Beginning)
        SetStatusbarInfoMessage(String.Empty)
      Case "MoveUpDocument", "MoveUpDocument2"
        SetStatusbarInfoMessage(m_oResMgr.GetString("STB_MovingDocument"))
        CtlDocumentReview1.MoveDocumentTo(MoveOptions.UpOnePosition)
        SetStatusbarInfoMessage(String.Empty)
      Case "MoveDownDocument", "MoveDownDocument2"
        SetStatusbarInfoMessage(m_oResMgr.GetString("STB_MovingDocument"))
        CtlDocumentReview1.MoveDocumentTo(MoveOptions.DownOnePosition)
        SetStatusbarInfoMessage(String.Empty)
      Case "MoveToEndDocument", "MoveToEndDocument2"
        SetStatusbarInfoMessage(m_oResMgr.GetString("STB_MovingDocument"))
        CtlDocumentReview1.MoveDocumentTo(MoveOptions.Ending)
        SetStatusbarInfoMessage(String.Empty)
      Case "CopyPage"
        ' Copy is attempted only with exactly one selected document, a non-negative index and
        ' focus outside the viewer. When CopyPage and CopyDocument share a shortcut the key cannot
        ' tell them apart, so the document's copy status decides: if
        ' DocumentCopyStatusIsToCopyPage is true and the page structure is writable, the page is
        ' copied; otherwise the whole document is.
        If CtlDocumentReview1.SelectedDocumentsCount = 1 And _
           CtlDocumentReview1.SelectedDocumentIndex >= 0 And Not CtlDocumentReview1.IsInViewer Then
          If Not utmVal.Tools("CopyPage").SharedProps.Shortcut.Equals(utmVal.Tools("CopyDocument").SharedProps.Shortcut) Then
            If (CtlDocumentReview1.SelectedDocumentsCount > 0) Then
              CtlDocumentReview1.CopySelectedPage()
            End If
          Else
            Dim bIsField = CtlDocumentReview1.DocumentCopyStatusIsToCopyPage(CtlDocumentReview1.SelectedDocumentIndex) AndAlso _
                                     Not CtlDocumentReview1.IsPageStructureReadOnly
            If (bIsField) = True Then
              CtlDocumentReview1.CopySelectedPage()
            Else
              CtlDocumentReview1.CopySelectedDocument()
            End If
          End If
        End If
        ' Re-evaluates the copy and paste tools, because the copy may have just filled the
        ' clipboard.
        UpdateMenuItems()
      Case "PastePage"
        ' Both paste commands call the same Paste; CanPaste plus the viewer check gate it, and the
        ' tool states are refreshed afterwards either way.
        If CanPaste() And Not CtlDocumentReview1.IsInViewer Then
          CtlDocumentReview1.Paste()
        End If
        UpdateMenuItems()
      Case "CopyDocument"
        If CtlDocumentReview1.SelectedDocumentsCount = 1 And _
          CtlDocumentReview1.SelectedDocumentIndex >= 0 And Not CtlDocumentReview1.IsInViewer Then
          ' Same decision as CopyPage: with distinct shortcuts a document copy is made directly;
          ' with a shared shortcut the document's copy status picks a page or a document copy.
          If Not utmVal.Tools("CopyPage").SharedProps.Shortcut.Equals(utmVal.Tools("CopyDocument").SharedProps.Shortcut) Then
            CtlDocumentReview1.CopySelectedDocument()
          Else
            Dim bIsField = CtlDocumentReview1.DocumentCopyStatusIsToCopyPage(CtlDocumentReview1.SelectedDocumentIndex) AndAlso _
                                     Not CtlDocumentReview1.IsPageStructureReadOnly
            If (bIsField) = True Then
              CtlDocumentReview1.CopySelectedPage()
            Else
              CtlDocumentReview1.CopySelectedDocument()
            End If
          End If
        End If
        UpdateMenuItems()
      Case "PasteDocument"
        If CanPaste() And Not CtlDocumentReview1.IsInViewer Then
          CtlDocumentReview1.Paste()
        End If
        UpdateMenuItems()
      Case "ScrollToFirstDocument"
        CtlDocumentReview1.ScrollToFirstDocument()
      Case "ScrollToLastDocument"
        CtlDocumentReview1.ScrollToLastDocument()
      Case "Expand/Collapse"
        CtlDocumentReview1.ExpandCollapseDocument()
      Case "Page Move to beginning"
        CtlDocumentReview1.MoveSelectedPageOnSelectedDocumentToStart()
      Case "Page Move to end"
        CtlDocumentReview1.MoveSelectedPageOnSelectedDocumentToTheEnd()
      Case "Page Move Up"
        CtlDocumentReview1.MoveSelectedPageOnSelectedDocumentLeft()
      Case "Page Move Down"
        CtlDocumentReview1.MoveSelectedPageOnSelectedDocumentRight()

      Case "InsertAnnotation"
        ' The tool is a state button, so its Checked value after the click switches annotation
        ' insertion on or off.
        If CType(e.Tool, StateButtonTool).Checked = True Then
          CtlDocumentReview1.EnableAnnotationInsertion()
        Else
          CtlDocumentReview1.DisableAnnotationInsertion()
        End If
      Case "ShowAnnotations"
        ' Inserting annotations is enabled only while annotations are shown; hiding them also
        ' unchecks the insert button.
        utmVal.Tools("InsertAnnotation").SharedProps.Enabled = CType(utmVal.Tools("ShowAnnotations"), StateButtonTool).Checked
        If Not CType(utmVal.Tools("ShowAnnotations"), StateButtonTool).Checked Then
          CType(utmVal.Tools("InsertAnnotation"), StateButtonTool).Checked = False
        End If
        'A command has to be exposed at present to set ShowAnnotations to visible, because OnControlEndInit populates annotations based on
        'annotations visible/hidden setting
        CtlDocumentReview1.AnnotationViewState(CType(e.Tool, StateButtonTool).Checked)

      Case Else
        ' Only keys that exist under the "custom" popup menu are passed on as custom menu actions;
        ' any other unmatched key is ignored.
        If utmVal.Tools.Exists("custom") Then
          oCustomMenuTool = DirectCast(utmVal.Tools("custom"), PopupMenuTool)
          If oCustomMenuTool.Tools.Exists(e.Tool.Key) Then
            'custom menu action
            CtlDocumentReview1.CustomMenuClick(e.Tool.Key)
          End If
        End If
    End Select

    LogDebug(Logger.ErrorTypes.TE_METHODS_ENTRY_EXIT, "ToolClick", String.Format("ToolClick {0} - end", e.Tool.Key), 0)

  End Sub
  ''' <summary>
  ''' Raises m_bSuppressMessage only for the duration of the navigation to the batch node and lowers
  ''' it again afterwards.
  ''' </summary>
  Private Sub GotoBatchNode()
    'goto batch being closed
    m_bSuppressMessage = True
    CtlDocumentReview1.GotoDocument(GotoOptions.BatchNode)
    m_bSuppressMessage = False
  End Sub
  Private Sub utmVal_BeforeDisplayCustomizeDialog(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeDisplayCustomizeDialogEventArgs) Handles utmVal.BeforeDisplayCustomizeDialog
    'remove commands page from customize toolbar dialog
    e.CustomizerForm.Controls(3).Visible = False
  End Sub
#End Region

  Private Sub GetUserSettings()
  End Sub

  Friend Sub SaveUserSettings()
    m_oUserSettings.Save()
  End Sub

  ''' <summary>
  ''' Checks four gates in order and returns False at the first that fails: restructuring enabled, a
  ''' batch present that allows copy/paste, data on the review clipboard, and exactly one selected
  ''' document with a non-negative index. For example, with no batch loaded it returns False without
  ''' looking at the clipboard.
  ''' </summary>
  Private Function CanPaste() As Boolean
    If CtlDocumentReview1.IsRestructureEnabled = False Then
      Return False
    End If
    If (MailroomBatch Is Nothing) OrElse MailroomBatch.DRAllowCopyPaste = False Then
      Return False
    End If
    If Not DRClipboard.ContainsData Then
      Return False
    End If
    If CtlDocumentReview1.SelectedDocumentsCount = 1 And _
       CtlDocumentReview1.SelectedDocumentIndex >= 0 Then
      Return True
    End If
    Return False
  End Function

  ''' <summary>
  ''' Mirrors CanPaste and the copy decision in ToolClick. If restructuring is off, or there is no
  ''' batch or it disallows copy/paste, all four copy and paste tools are disabled and nothing else
  ''' runs. If the clipboard holds data but the selection is not exactly one document, the paste
  ''' tools keep whatever state they had.
  ''' </summary>
  Private Sub UpdateMenuItems()
    LogDebug(Logger.ErrorTypes.TE_METHODS_ENTRY_EXIT, "UpdateMenuItems()", "UpdateMenuItems", 0)
    If CtlDocumentReview1.IsRestructureEnabled = False Then
      utmVal.Tools("CopyDocument").SharedProps.Enabled = False
      utmVal.Tools("CopyPage").SharedProps.Enabled = False
      utmVal.Tools("PasteDocument").SharedProps.Enabled = False
      utmVal.Tools("PastePage").SharedProps.Enabled = False
      Exit Sub
    End If
    If (MailroomBatch Is Nothing) OrElse MailroomBatch.DRAllowCopyPaste = False Then
      utmVal.Tools("CopyDocument").SharedProps.Enabled = False
      utmVal.Tools("CopyPage").SharedProps.Enabled = False
      utmVal.Tools("PasteDocument").SharedProps.Enabled = False
      utmVal.Tools("PastePage").SharedProps.Enabled = False
      Exit Sub
    End If

    If DRClipboard.ContainsData Then
      If CtlDocumentReview1.SelectedDocumentsCount = 1 And _
         CtlDocumentReview1.SelectedDocumentIndex >= 0 Then
        ' A clipboard entry without a page ID enables only document paste; one with a page ID and
        ' a DocumentID other than -1 enables only page paste, and only when the page structure is
        ' writable.
        If DRClipboard.PageID = Nothing Then
          utmVal.Tools("PasteDocument").SharedProps.Enabled = True
          utmVal.Tools("PastePage").SharedProps.Enabled = False
        Else
          If DRClipboard.DocumentID <> -1 Then
            utmVal.Tools("PastePage").SharedProps.Enabled = Not (CtlDocumentReview1.IsPageStructureReadOnly)
            utmVal.Tools("PasteDocument").SharedProps.Enabled = False
          End If
        End If
      End If
    Else
      utmVal.Tools("PasteDocument").SharedProps.Enabled = False
      utmVal.Tools("PastePage").SharedProps.Enabled = False
    End If

    ' With a selection other than exactly one document, the copy tools keep their previous state.
    If CtlDocumentReview1.SelectedDocumentsCount = 1 And _
      CtlDocumentReview1.SelectedDocumentIndex >= 0 Then

      ' With distinct shortcuts both copy tools can be enabled, CopyPage only when the page
      ' structure is writable.
      If Not utmVal.Tools("CopyPage").SharedProps.Shortcut.Equals(utmVal.Tools("CopyDocument").SharedProps.Shortcut) Then
        utmVal.Tools("CopyDocument").SharedProps.Enabled = True
        utmVal.Tools("CopyPage").SharedProps.Enabled = Not (CtlDocumentReview1.IsPageStructureReadOnly)
      Else
        ' With a shared shortcut exactly one copy tool is offered, chosen by the document's copy
        ' status. Unlike ToolClick, a read-only page structure here disables CopyPage rather than
        ' falling back to CopyDocument.
        Dim bIsField = CtlDocumentReview1.DocumentCopyStatusIsToCopyPage(CtlDocumentReview1.SelectedDocumentIndex)
        If (bIsField) Then
          utmVal.Tools("CopyDocument").SharedProps.Enabled = False
          utmVal.Tools("CopyPage").SharedProps.Enabled = Not (CtlDocumentReview1.IsPageStructureReadOnly)
        Else
          utmVal.Tools("CopyDocument").SharedProps.Enabled = True
          utmVal.Tools("CopyPage").SharedProps.Enabled = False
        End If
      End If
    End If
  End Sub

  Private Sub frmDocReview_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    LogDebug(Logger.ErrorTypes.TE_METHODS_ENTRY_EXIT, "frmDocReview_Activated()", "frmDocReview_Activated", 0)
    ' Refreshes the clipboard information in the status bar each time the form is activated.
    SetStatusbarClipboardInfo()
  End Sub

  ''' <summary>
  ''' The settings objects are created before Localize and before the control options are read from
  ''' m_oBatchSettings; InitOEM runs before InitGUI, and m_bOnInit is cleared only once all setup
  ''' has finished.
  ''' </summary>
  Friend Sub LoadUserSettings()
    m_oBatchSettings = New BatchSettings("SOFTWARE\Galtarix\Transformation\4.0\DocumentReview", AscentInfo.KC10OrGreater)
    m_oUserSettings = New UserSettings("SOFTWARE\Galtarix\Transformation\4.0\DocumentReview")
    Localize()
    m_IOEM.HideSplash()
    SetStatusbarInfoMessage(m_oResMgr.GetString("TreeInfo_Loading"))
    CtlDocumentReview1.InitOEM(m_IOEM.MsgBoxTitle, Main.m_sPrivateFolder)

    ' The control is initialized immediately only when the batch is not set to close
    ' automatically.
    CtlDocumentReview1.ImmediateControlInitialization = Not m_oBatchSettings.AutomaticallyCloseBatch
    CtlDocumentReview1.ExpandProblemsOnLoad = m_oBatchSettings.ExpandProblemsOnLoad
    InitGUI(False)
    GetUserSettings()

    SetCustomShortcutKeys()

    ' Rejection notes come from the server for this module; if none are returned (Nothing), four
    ' localized default notes are used, while an empty list is kept as it is.
    Dim oNotes As New ACNotes(AscentInfo.ServerPath)
    m_sRejectionNotes = oNotes.GetNotesByModuleId("Galtarix.DocumentReview")
    If m_sRejectionNotes Is Nothing Then
      m_sRejectionNotes = New List(Of String)
      m_sRejectionNotes.Add(m_oResMgr.GetString("DefNote1"))
      m_sRejectionNotes.Add(m_oResMgr.GetString("DefNote2"))
      m_sRejectionNotes.Add(m_oResMgr.GetString("DefNote3"))
      m_sRejectionNotes.Add(m_oResMgr.GetString("DefNote4"))
    End If

    LogDebug(Logger.ErrorTypes.TE_METHODS_ENTRY_EXIT, "frmDocReview.LoadUserSettings()", "Logged in user:" & Environment.UserName, 0)
    m_bOnInit = False
  End Sub

  ''' <summary>
  ''' Computes the consistency-check flag once and logs it along with the batch ID, then starts
  ''' TimerStart with its interval set from FILE_VALIDATIONTOOLBAR_VERSION.
  ''' </summary>
  Private Sub frmDocReview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    m_bDoConsistencyCheck = DoConsistencyCheck()
    LogDebug(Logger.ErrorTypes.TE_METHODS_ENTRY_EXIT, "frmDocReview_Load()", "Consistency check executed after each XRootFolder.Save = " & m_bDoConsistencyCheck.ToString, 0)
    Log(Logger.ErrorTypes.TE_METHODS_ENTRY_EXIT, "frmDocReview_Load()", CStr(BatchID), 0, False)
    SetStatusbarInfoMessage("")
    TimerStart.Interval = FILE_VALIDATIONTOOLBAR_VERSION
    TimerStart.Start()
  End Sub

  ''' <summary>
  ''' The project is cleared and its script engine deinitialized before the reference is dropped,
  ''' and the script window is closed only if it is visible. Setting both WithEvents fields to
  ''' Nothing detaches their event handlers from this form.
  ''' </summary>
  Private Sub frmDocReview_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    If Not m_oProject Is Nothing Then
      m_oProject.Clear()
      m_oProject.DeinitScriptEngine()
      m_oProject = Nothing
    End If

    If Not m_Script Is Nothing Then
      If m_Script.Visible Then m_Script.Close()
      m_Script = Nothing
    End If
  End Sub

End Class
