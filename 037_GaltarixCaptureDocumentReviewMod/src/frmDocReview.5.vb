' Handles the document review form's toolbar commands, saved user settings, copy/paste menu state,
' form lifecycle and events raised by the review control. LoadUserSettings builds two settings
' objects from the same key path, loads the toolbar layout, pushes the saved values into the
' review control and loads rejection notes. SaveUserSettings writes everything back while the form
' is closing. The form and its handlers share several flags: _toolbarChanged decides whether the
' toolbar layout is written, _initMarkMode guards the mark-mode toggle, and _errorOccured and
' _debugged control the one-time script deinitialisation. When the form closes, the steps run in a
' fixed order: close the batch, stop timers, save settings, deinitialise the script, stop the
' script control, then dispose the batch manager; FormClosed later releases the project.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports System.Windows.Forms.Integration
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Capture.BatchData
Imports Galtarix.Capture.BatchData.Interfaces
Imports Galtarix.Capture.Backend
Imports Galtarix.Capture.Mailroom.BatchData
Imports Galtarix.Capture.Mailroom.Common
Imports Galtarix.Capture.Modules
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.DocumentReview
Imports Galtarix.DocumentReview.Classes
Imports Galtarix.Mailroom.Licensing
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Shared
Imports Galtarix.Cascade.Extensions
Imports Galtarix.ProjectExtension

Partial Public Class frmDocReview
   Inherits System.Windows.Forms.Form

#Region "Toolbar Handling"

   ''' <summary>
   ''' Marks the current document in the review control, then calls InitGUI(True) so the form is
   ''' re-initialised after the mark changes.
   ''' </summary>
   Private Sub OnMarkDocument()
      CtlDocumentReview1.MarkDocument()
      InitGUI(True)

   End Sub

   Private Sub OnEnableMarkMode()
      Logging.BatchLogging.Log(LogLevels.Debug, "frmDocReview.InitBatchManagement",
                               "Enable mark mode")
      ' While the toggle is in progress the flag is True, so a nested call made meanwhile skips
      ' the toggle instead of flipping mark mode back.
      If Not _initMarkMode Then
         _initMarkMode = True
         CtlDocumentReview1.ToggleMarkMode()
         ' The toolbar button, the MarkDocument tool and the status panel all read IsMarkMode
         ' after the toggle, so they follow the control's actual state rather than an assumed one.
         CType(utmVal.Tools("EnableMarkMode"), StateButtonTool).Checked = CtlDocumentReview1.IsMarkMode
         utmVal.Tools("MarkDocument").SharedProps.Enabled = CtlDocumentReview1.IsMarkMode
         stbDocReview.Panels("MarkMode").Enabled = CtlDocumentReview1.IsMarkMode

         InitGUI(True)
      End If
      _initMarkMode = False
   End Sub

   Private Sub GotoBatchNode()
      CtlDocumentReview1.GotoDocument(GotoOptions.FirstDoc)
   End Sub

   ''' <summary>
   ''' Removes close (X) button for user defined menu
   ''' </summary>
   ''' <param name="sender">sender of event</param>
   ''' <param name="e">Event args</param>
   Private Sub utmVal_BeforeDisplayCustomizeDialog(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeDisplayCustomizeDialogEventArgs) Handles utmVal.BeforeDisplayCustomizeDialog
      ' The indices are positional: this hides the third child of the customizer's third child
      ' control, so it depends on that dialog's control layout.
      e.CustomizerForm.Controls(2).Controls(2).Visible = False
   End Sub

   ''' <summary>
   ''' Flag set if the toolbar was customized by the user
   ''' </summary>
   Private Sub utmVal_ToolbarModified(ByVal sender As Object, ByVal e As ToolbarModifiedEventArgs) Handles utmVal.ToolbarModified
      ' SaveToolbarSettings reads this flag and writes the layout file only when it is set.
      _toolbarChanged = True
   End Sub
#End Region

#Region "User Settings"
   Friend Sub LoadUserSettings()
      ApplicationLogger.LogDebug("frmDocReview", "LoadUserSettings", "Load user settings", MethodStartEnd.Start)

      ' Both settings objects use the same key path, and SaveUserSettings saves both.
      _batchSettings = New Galtarix.DocumentReview.BatchSettings("SOFTWARE\Galtarix\Transformation\4.0\DocumentReview")
      _userSettings = New UserSettings("SOFTWARE\Galtarix\Transformation\4.0\DocumentReview")

      ' The saved toolbar layout is loaded first, before localization and the custom shortcut keys
      ' are applied later in this method.
      LoadToolbarSettings()


      Localize()

      ' The saved suppression flag is pushed into the control, and later changes are reported
      ' through SuppressRotateWarningChanged.
      CtlDocumentReview1.SuppressRotateWarning = _userSettings.SuppressRotateWarning
      CtlDocumentReview1.ShowSuppressRotateWarning = True
      AddHandler CtlDocumentReview1.SuppressRotateWarningChanged, AddressOf OnSuppressRotateWarningChanged

      CtlDocumentReview1.InitOEM(_oem.MsgBoxTitle, _oem.PrivateFolder)
      ' OnEnableMarkMode toggles the mode, so this restores mark mode only when the control is not
      ' already in it.
      If _userSettings.IsMarkMode Then
         OnEnableMarkMode()
      End If

      ApplyWindowUserSettings(_userSettings)
      ApplyViewerUserSettings(_userSettings)

      SetCustomShortcutKeys()

      ' Notes come from the entry keyed "Galtarix.DocumentReview". A missing key and an empty list
      ' both lead to the defaults: for example, a configured entry with zero notes still ends up
      ' with DefaultRejectionNotes.
      Dim allBatchClassRejectionNotes As IDictionary(Of String, IEnumerable(Of String)) = CaptureBackend.Default.Configuration.RejectionNotes
      _rejectionNotes = If(allBatchClassRejectionNotes.ContainsKey("Galtarix.DocumentReview"),
                                 allBatchClassRejectionNotes("Galtarix.DocumentReview").ToList,
                                 New List(Of String))
      If _rejectionNotes.Count = 0 Then
         _rejectionNotes = DefaultRejectionNotes.GetRejectionNotes("Galtarix.DocumentReview")
      End If

      ApplicationLogger.LogDebug("frmDocReview", "LoadUserSettings", "Load user settings", MethodStartEnd.[End])

      Logging.BatchLogging.Log(LogLevels.Debug, "frmDocReview.LoadUserSettings",
                               "Logged in user " & Environment.UserName)
   End Sub

   ''' <summary>
   ''' Both branches return the same object, so a missing file yields an empty MenuCustomization
   ''' rather than Nothing.
   ''' </summary>
   Private Shared Function LoadCustomMenus(ByVal filename As String) As MenuCustomization
      Dim customMenus As New MenuCustomization
      If File.Exists(filename) Then
         customMenus.LoadXML(filename, Nothing, False, True)
         Return customMenus
      Else
         Return customMenus
      End If

   End Function

   ''' <summary>
   ''' SaveXML runs whatever DeleteFile returns, including when the old file was hidden or read-only
   ''' and was left in place.
   ''' </summary>
   Private Sub SaveUserCustomMenus(customMenus As MenuCustomization, filename As String)
      DeleteFile(filename)
      customMenus.SaveXML(filename)
   End Sub

   ''' <summary>
   ''' Returns True when the file is absent or was deleted. Returns False when it is hidden or
   ''' read-only, or when any exception occurs.
   ''' </summary>
   Private Function DeleteFile(filePath As String) As Boolean
      Try
         If File.Exists(filePath) Then
            If CheckFileValidity(filePath) Then
               File.Delete(filePath)
            Else
               Return False
            End If
         End If
      Catch ex As Exception
         Return False
      End Try

      Return True
   End Function

   ''' <summary>
   ''' Returns False if either the Hidden or the ReadOnly attribute is set; the attributes are read
   ''' once for each test.
   ''' </summary>
   Private Function CheckFileValidity(filePath As String) As Boolean
      Return Not (((File.GetAttributes(filePath) And FileAttributes.Hidden) = FileAttributes.Hidden) Or _
        ((File.GetAttributes(filePath) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly))
   End Function


   Private Sub ApplyWindowUserSettings(ByVal userSettings As UserSettings)
      ApplicationLogger.LogDebug("frmDocReview", "ApplyWindowUserSettings", "Apply window user settings")

      Dim xPos As Integer = userSettings.WindowXPosition
      Dim yPos As Integer = userSettings.WindowYPosition
      Dim windowHeight As Integer = userSettings.WindowHeight
      Dim windowWidth As Integer = userSettings.WindowWidth
      Dim savedWindowState As FormWindowState = CType(userSettings.WindowState, FormWindowState)

      ' One non-negative coordinate is enough. Saved values (-1, 200) still set Location to (-1,
      ' 200); only when both are negative is the form centred.
      If xPos >= 0 OrElse yPos >= 0 Then
         Location = New Point(xPos, yPos)
      Else
         CenterToScreen()
      End If

      ' The same either-or test applies to size, so width and height are both assigned even if
      ' only one of them is non-negative.
      If windowHeight >= 0 OrElse windowWidth >= 0 Then
         Me.Width = windowWidth
         Me.Height = windowHeight
      End If

      Me.WindowState = savedWindowState
      ' If the restored window is not visible, the form drops to Normal so Left and Top take
      ' effect at 0,0, then maximizes there.
      If Not IsWindowVisible(Me) Then
         Me.WindowState = FormWindowState.Normal
         Me.Left = 0
         Me.Top = 0
         Me.WindowState = FormWindowState.Maximized
      End If

   End Sub

   Private Sub ApplyViewerUserSettings(ByVal usersettings As UserSettings)
      CtlDocumentReview1.ApplyUserSettings(usersettings)
   End Sub

   Private Sub SaveUserSettings()
      ApplicationLogger.LogDebug("frmDocReview", "SaveUserSettings", "Save user settings", MethodStartEnd.Start)

      ' A minimized form saves no window values. A maximized form saves only its state, keeping
      ' the last normal bounds so un-maximizing restores the previous size.
      If Me.WindowState <> FormWindowState.Minimized Then
         If Me.WindowState <> FormWindowState.Maximized Then
            _userSettings.WindowXPosition = Me.Location.X
            _userSettings.WindowYPosition = Me.Location.Y
            _userSettings.WindowHeight = Me.Size.Height
            _userSettings.WindowWidth = Me.Size.Width
         End If

         ' The enum is stored as an integer; for example, Maximized is stored as 2 and cast back
         ' by ApplyWindowUserSettings.
         _userSettings.WindowState = Convert.ToInt32(Me.WindowState)
      End If

      _userSettings.IsMarkMode = CtlDocumentReview1.IsMarkMode

      ApplicationLogger.LogDebug("frmDocReview", "SaveUserSettings", "Save user settings in control")
      ' The control writes its own values into _userSettings before Save runs, so they are
      ' persisted in the same save.
      CtlDocumentReview1.SaveUserSettings(_userSettings)

      ApplicationLogger.LogDebug("frmDocReview", "SaveUserSettings", "Save user settings")
      _userSettings.Save()

      ApplicationLogger.LogDebug("frmDocReview", "SaveUserSettings", "Save batch settings")
      _batchSettings.Save()

      ApplicationLogger.LogDebug("frmDocReview", "SaveUserSettings", "Save toolbar settings")
      ' Writes the toolbar file only if the user changed the toolbar since the last save.
      SaveToolbarSettings()

      ApplicationLogger.LogDebug("frmDocReview", "SaveUserSettings", "Save user settings", MethodStartEnd.[End])
   End Sub

   Private Sub LoadToolbarSettings()
      Try
         ApplicationLogger.LogDebug("frmDocReview", "LoadToolbarSettings", "Load toolbar settings", MethodStartEnd.Start)
         ' Len returns 0 for both an empty and a Nothing path, so in either case no layout is
         ' loaded and the designer toolbar stays.
         If Len(Main.UserSettingsPath) > 0 Then
            Dim filename As String = Path.Combine(Main.UserSettingsPath, GetToolbarFilename())
            If File.Exists(filename) Then
               utmVal.LoadFromXml(filename)
            End If
         End If
         ApplicationLogger.LogDebug("frmDocReview", "LoadToolbarSettings", "Load toolbar settings", MethodStartEnd.[End])
      Catch ex As Exception
         ApplicationLogger.LogWarning("frmDocReview", "LoadToolbarSettings",
                                      String.Format("Exception while loading toolbar settings: {0}", ex.Message))
      End Try

   End Sub

   Private Sub SaveToolbarSettings()
      If _toolbarChanged Then
         Try
            ApplicationLogger.LogDebug("frmDocReview", "SaveToolbarSettings", "Save toolbar settings", MethodStartEnd.Start)
            If Len(Main.UserSettingsPath) > 0 Then
               Dim filename As String = Path.Combine(Main.UserSettingsPath, GetToolbarFilename)
               ' The existing file is deleted through HighAvailability.TryFileOperation before
               ' SaveAsXml writes the new layout.
               If File.Exists(filename) Then
                  ApplicationLogger.LogDebug("frmDocReview", "SaveToolbarSettings", "Delete settings file using HA", MethodStartEnd.Start)
                  HighAvailability.TryFileOperation(Sub() File.Delete(filename))
                  ApplicationLogger.LogDebug("frmDocReview", "SaveToolbarSettings", "Delete settings file using HA", MethodStartEnd.[End])
               End If

               utmVal.SaveAsXml(filename, True)
               ' The flag is cleared only after a successful write, so a failed save leaves it set
               ' and the next save tries again.
               _toolbarChanged = False
            End If
            ApplicationLogger.LogDebug("frmDocReview", "SaveToolbarSettings", "Save toolbar settings", MethodStartEnd.[End])
         Catch ex As Exception
            ApplicationLogger.LogWarning("frmDocReview", "SaveToolbarSettings",
                                         String.Format("Exception while saving toolbar settings: {0}", ex.Message))
         End Try
      End If
   End Sub

   Private Shared Function GetToolbarFilename() As String
      ' The name is the FileDocreviewToolbar constant followed by "4" and ".xml".
      Return FileDocreviewToolbar & (4).ToString() & ".xml"
   End Function

#End Region

#Region "Menu handling"
   ''' <summary>
   ''' Applies the same gates as UpdateMenuItems: restructuring is enabled, the active batch allows
   ''' copy/paste, the clipboard holds data, and exactly one document is selected with a valid
   ''' index.
   ''' </summary>
   Private Function CanPaste() As Boolean
      If Not CtlDocumentReview1.IsRestructureEnabled Then
         Return False
      End If

      If _batchManagement.ActiveBatch Is Nothing OrElse Not _batchManagement.ActiveBatch.DRAllowCopyPaste Then
         Return False
      End If

      If Not DRClipboard.ContainsData Then
         Return False
      End If

      'wenn nur eine Seite/Dokument selektiert
      If CtlDocumentReview1.SelectedDocumentsCount = 1 And CtlDocumentReview1.SelectedDocumentIndex >= 0 Then
         ' And is not short-circuiting, so both selection properties are read even when the count
         ' is not 1.
         Return True
      Else
         Return False
      End If

   End Function

   Private Sub UpdateMenuItems()
      Logging.BatchLogging.Log(LogLevels.Debug, "frmDocReview.UpdateMenuItems",
                               "Update menu items")

      ' Each of the two early returns disables all three tools, so the rules below run only when
      ' restructuring and batch-level copy/paste are both allowed.
      If Not CtlDocumentReview1.IsRestructureEnabled Then
         utmVal.Tools("CopyDocument").SharedProps.Enabled = False
         utmVal.Tools("CopyPage").SharedProps.Enabled = False
         utmVal.Tools("Paste").SharedProps.Enabled = False
         Return
      End If

      If _batchManagement.ActiveBatch Is Nothing OrElse Not _batchManagement.ActiveBatch.DRAllowCopyPaste Then
         utmVal.Tools("CopyDocument").SharedProps.Enabled = False
         utmVal.Tools("CopyPage").SharedProps.Enabled = False
         utmVal.Tools("Paste").SharedProps.Enabled = False
         Return
      End If

      If DRClipboard.ContainsData Then
         'wenn nur eine Seite/Dokument selektiert
         If CtlDocumentReview1.SelectedDocumentsCount = 1 And CtlDocumentReview1.SelectedDocumentIndex >= 0 Then
            ' A clipboard with no PageID holds a whole document, so Paste is enabled. A page is
            ' pasteable only if it has a DocumentID other than -1 and the page structure is not
            ' read-only; otherwise Paste keeps its previous state.
            If DRClipboard.PageID = Nothing Then
               'from TreeView
               utmVal.Tools("Paste").SharedProps.Enabled = True
            Else
               If DRClipboard.DocumentID <> -1 Then
                  utmVal.Tools("Paste").SharedProps.Enabled = Not CtlDocumentReview1.IsPageStructureReadOnly
               End If
            End If
         End If
      Else
         utmVal.Tools("Paste").SharedProps.Enabled = False
      End If

      ' When Copy Page and Copy Document share a shortcut, Copy Document is disabled if the
      ' control reports the selection as a page copy, so the shared key maps to one action. If the
      ' selection is not exactly one node, both copy tools keep their previous state.
      If CtlDocumentReview1.GetSelectedNodes().OfType(Of DocReviewNode).Count = 1 And CtlDocumentReview1.SelectedDocumentIndex >= 0 Then
         If utmVal.Tools("CopyPage").SharedProps.Shortcut.Equals(
            utmVal.Tools("CopyDocument").SharedProps.Shortcut) Then
            If CtlDocumentReview1.DocumentCopyStatusIsToCopyPage(CtlDocumentReview1.SelectedDocumentIndex) Then
               utmVal.Tools("CopyDocument").SharedProps.Enabled = False
            Else
               utmVal.Tools("CopyDocument").SharedProps.Enabled = True
            End If
            utmVal.Tools("CopyPage").SharedProps.Enabled = Not CtlDocumentReview1.IsPageStructureReadOnly
         Else 'CopyPage and CopyDoc use different keys now
            utmVal.Tools("CopyDocument").SharedProps.Enabled = True
            utmVal.Tools("CopyPage").SharedProps.Enabled = Not CtlDocumentReview1.IsPageStructureReadOnly
         End If
      End If

   End Sub
#End Region

#Region "Form functions"
   ''' <summary>
   ''' Refreshing on every activation means clipboard contents changed while the form was inactive
   ''' show up in the status bar and the Paste state.
   ''' </summary>
   Private Sub frmDocReview_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated

      Logging.BatchLogging.Log(LogLevels.Debug, "frmDocReview.frmDocReview_Activated",
                               "Document review form activated")

      SetStatusbarClipboardInfo()
      UpdateMenuItems()
   End Sub

   Private Sub frmDocReview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

      ApplicationLogger.LogDebug("frmDocReview", "frmDocReview_Load",
                                 String.Format("Form DocReview, BatchId: {0}", Main.BatchId))

      Logging.BatchLogging.Log(LogLevels.Info, "frmDocReview.frmDocReview_Load",
                               String.Format("Form DocReview, BatchId: {0}", Main.BatchId))

      Text = _oem.ProductName & " - " & _oem.ModuleName

      ' Load only sets the title and starts TimerStart; the rest of the startup is left to that
      ' timer.
      TimerStart.Start()
   End Sub

   Private Sub frmDocReview_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed


      ' The project is cleared and its script engine deinitialised before the reference is
      ' dropped; the script form is closed only if it is still visible.
      If _cscProject IsNot Nothing Then
         _cscProject.Clear()
         _cscProject.DeinitScriptEngine()
         _cscProject = Nothing
      End If

      If _frmScript IsNot Nothing Then
         If _frmScript.Visible Then
            _frmScript.Close()
         End If
         _frmScript = Nothing
      End If


      ApplicationLogger.LogDebug("frmDocReview", "frmDocReview_FormClosed",
                                 "Closed DocReview form")
   End Sub

   Private Sub frmDocReview_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

      ' On a Windows shutdown the batch is suspended and the method returns, skipping batch
      ' closing, settings saving and script deinitialisation.
      If e.CloseReason = CloseReason.WindowsShutDown Then
         ApplicationLogger.LogDebug("frmDocReview", "FormClosing",
                                    "Close DocReview form", MethodStartEnd.Start)

         _batchManagement.SuspendBatch(True)

         ApplicationLogger.LogDebug("frmDocReview", "FormClosing",
                                    "Close DocReview form", MethodStartEnd.[End])
         Return
      End If

      ApplicationLogger.LogDebug("frmDocReview", "FormClosing",
                                 "Check if there is still a batch open")

      ' An Application.Exit call also returns here, so no batch close, settings save or disposal
      ' happens on this path.
      If e.CloseReason = CloseReason.ApplicationExitCall Then
         Return
      End If

      ' If closing the active batch fails, the form stays open and no settings are saved.
      If _batchManagement.ActiveBatch IsNot Nothing AndAlso Not _batchManagement.CloseBatch(False) Then
         e.Cancel = True
         Return
      End If

      _batchManagement.StopTimers()

      ApplicationLogger.LogDebug("frmDocReview", "FormClosing",
                                 "save user settings")
      SaveUserSettings()

      ' The deinit script event runs only while no error has occurred. On the first failure the
      ' error is logged, shown and written to the error log. If script debugging is allowed, the
      ' close is cancelled once for debugging; the next close attempt skips the event and
      ' proceeds.
      If _cscProject IsNot Nothing And Not _errorOccured Then
         Dim allowScriptDebugging As Boolean = _cscProject.AllowScriptDebugging
         Try
            _cscProject.RaiseEventApplicationDeinitializeScript()
         Catch ex As Exception
            _errorOccured = True

            If Not _debugged Then
               ApplicationLogger.LogError("frmDocReview", "FormClosing", String.Format("Error: {0}", ex.ToString))
               MessageBox.Show(ex.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
               _batchManagement.BatchManager.WriteErrorLog((0), (0), (0), _oem.ModuleName & " frmDocReview_FormClosing", (0), ex.Message, False)
               If allowScriptDebugging Then
                  _debugged = True
                  e.Cancel = True
                  Return
               End If
            End If
         End Try
      End If

      Try
         ' A running script control is stopped, and pending messages are processed so it can react
         ' before the batch manager is disposed below.
         If _frmScript IsNot Nothing AndAlso _frmScript.ScriptControl.Run Then
            _frmScript.ScriptControl.Run = False
            Application.DoEvents()
         End If
      Catch ex As Exception
         ApplicationLogger.LogError("frmDocReview", "FormClosing", String.Format("Error: {0}", ex.ToString))
      End Try


      ' The batch manager is disposed and cleared last, after settings and script cleanup, since
      ' earlier steps still use it.
      _batchManagement.BatchManager.Dispose()
      _batchManagement.BatchManager = Nothing
   End Sub

#End Region

#Region "HotKeys"
   Private Sub frmDocReview_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

      ' Keystrokes are counted only against the selected document; when nothing is selected, the
      ' index is below 0 and nothing is counted.
      If CtlDocumentReview1.SelectedDocumentIndex >= 0 Then
         Dim xDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo = CtlDocumentReview1.GetXDocInfoByIndex(CtlDocumentReview1.SelectedDocumentIndex)

         If xDocInfo IsNot Nothing Then
            Galtarix.Mailroom.Common.HelperFunctions.CountKeyStroke(xDocInfo, e)
         End If
      End If
   End Sub

#End Region

#Region "DocReviewHandler"
   ''' <summary>
   ''' The mailroom document is found through the "__DOCGUID" value, marked classified and
   ''' re-extracted, then tagged "Reclassified" as its review outcome. The wait cursor is reset only
   ''' if no step throws.
   ''' </summary>
   Private Sub CtlDocumentReview1_AfterClassChanged(sender As Object, e As AfterClassChangedEventArgs) Handles CtlDocumentReview1.AfterClassChanged
      Logging.BatchLogging.Log(LogLevels.Info, "frmDocReview.CtlDocumentReview1_AfterClassChanged",
                               String.Format(My.Resources.frmDocReview_lng.Info_DocumentClassChanged,
                                             e.XDocInfo.FileName, e.XDocInfo.GlobalIndex, e.XDocInfo.ExtractionClass))

      Cursor.Current = Cursors.WaitCursor
      Dim Doc As MailroomDocument = _batchManagement.ActiveBatch.GetMailroomDocByGUID(e.XDocInfo.XValues.Item("__DOCGUID"))

      Doc.IsClassified = True
      ForceExtraction(Doc)

      CType(Doc, ACDocument).SetCssValue("Galtarix.Transformation.Reports.ClassificationReviewOutcome", "Reclassified",
                                                _batchManagement.ActiveBatch.UseUTF7Encoding)

      SetStatusbarNumProblems(CtlDocumentReview1.NumberOfProblems())
      Cursor.Current = Cursors.Default
   End Sub

   ''' <summary>
   ''' Follows the same path as a class change but records "Accepted"; the problem count in the
   ''' status bar is refreshed afterwards.
   ''' </summary>
   Private Sub CtlDocumentReview1_AfterClassConfirmed(sender As Object, e As AfterClassConfirmedEventArgs) Handles CtlDocumentReview1.AfterClassConfirmed
      Logging.BatchLogging.Log(LogLevels.Info, "frmDocReview.CtlDocumentReview1_AfterClassConfirmed",
                               String.Format(My.Resources.frmDocReview_lng.Info_DocumentClassConfirmed,
                                             e.XDocInfo.FileName, e.XDocInfo.GlobalIndex))

      Cursor.Current = Cursors.WaitCursor
      Dim Doc As MailroomDocument = _batchManagement.ActiveBatch.GetMailroomDocByGUID(e.XDocInfo.XValues.Item("__DOCGUID"))

      Doc.IsClassified = True
      ForceExtraction(Doc)

      CType(Doc, ACDocument).SetCssValue("Galtarix.Transformation.Reports.ClassificationReviewOutcome", "Accepted",
                                         _batchManagement.ActiveBatch.UseUTF7Encoding)

      SetStatusbarNumProblems(CtlDocumentReview1.NumberOfProblems())
      Cursor.Current = Cursors.Default
   End Sub

   Private Sub CtlDocumentReview1_KeyPressed(ByVal sender As Object, ByVal e As KeyPressedEventArgs) Handles CtlDocumentReview1.KeyPressed
      ' Forwards the control's key to the form's custom hotkey handling.
      TriggerCustomHotkey(e.key)
   End Sub

   Private Sub CtlDocumentReview1_BeforeCopyPage(sender As Object, e As BeforeCopyPageEventArgs) Handles CtlDocumentReview1.BeforeCopyPage
      ' A copy with no source document information is cancelled before the control performs it.
      If e.SrcXDocInfo Is Nothing Then
         e.Cancel = True
      End If
   End Sub

   Private Sub CtlDocumentReview1_BeforeCopyDocument(sender As Object, e As BeforeCopyDocumentEventArgs) Handles CtlDocumentReview1.BeforeCopyDocument
      ' Uses the same rule as the page copy: a document copy without source information is
      ' cancelled.
      If e.SrcXDocInfo Is Nothing Then
         e.Cancel = True
      End If
   End Sub
#End Region

End Class
