' Routes each click on the form's toolbar and menu manager, utmVal, to one action, chosen by the
' clicked tool's Key string. Most actions go to the document review control. Batch-level commands
' go to _batchManagement, and a few go to helpers on the form itself. Page and document
' restructuring calls are wrapped between a status bar message and a call that clears it. The
' About, help, settings and language actions run between StopTimers and ReleaseTimers, so that
' pair must stay together. Keys with no match are passed on only if they belong to the "custom"
' popup menu.
Imports System.Reflection

Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Project
Imports Galtarix.DocumentReview
Imports Galtarix.ProjectExtension
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Capture.DocumentReview.Module.My.Resources
Imports Ci = Galtarix.Capture.Mailroom.Common.Interface

Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Galtarix.Capture.Mailroom.Common.Logging

Partial Public Class frmDocReview
    Inherits Form


    ''' <summary>
    ''' The key is logged at debug level before dispatch, so every click is traced, including clicks
    ''' on unknown keys. Case labels must match the tool keys exactly, including spaces and trailing
    ''' digits such as "Force valid2", or the click reaches the Else branch.
    ''' </summary>
    Private Sub utmVal_ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs) Handles utmVal.ToolClick
        BatchLogging.Log(LogLevels.Debug, "frmDocReview.utmVal_ToolClick", "Tool bar clicked option: " & e.Tool.Key, 0, False)
        Select Case e.Tool.Key
            Case "Reclassify", "Reclassify2"
                CtlDocumentReview1.ChangeClass()
            Case "OpenBatch"
                _batchManagement.OpenBatch()

            Case "CloseBatch"
                ' When TerminateOnBatchClose is set, the form is closed instead of calling
                ' CloseBatch(True) here. Otherwise only the batch is closed and the form stays
                ' open.
                If Not Main.TerminateOnBatchClose Then
                    _batchManagement.CloseBatch(True)
                Else
                    Me.Close()
                End If
            Case "SortBatch"
                _batchManagement.SortBatch()

            Case "SuspendBatch"
                _batchManagement.SuspendBatch(False)

            Case "Exit"
                Me.Close()

            Case "Display Color Image...", "Display Color Image...2"
                OnDisplayColorImage()

            ' Keys ending in 2 or 3 are further copies of the same tool on other menus or
            ' toolbars, and all copies run the same action.
            Case "ZoomIn", "ZoomIn2", "ZoomIn3"
                CtlDocumentReview1.ViewerZoomIn()

            Case "ZoomOut", "ZoomOut2", "ZoomOut3"
                CtlDocumentReview1.ViewerZoomOut()

            Case "ExpandAll", "ExpandAll2", "ExpandAll3"
                CtlDocumentReview1.ExpandAll()

            Case "CollapseAll", "CollapseAll2", "CollapseAll3"
                CtlDocumentReview1.CollapseAll()
            Case "DeletePage", "DeletePage2"
                ' While a combo box inside the review control is active, the delete goes to that
                ' combo box and no page is removed.
                If CtlDocumentReview1.IsComboBoxActive Then
                    CtlDocumentReview1.SimulateDeleteKeyInComboBox()
                Else
                    ' The message is shown before the page is deleted and cleared after it
                    ' returns. If DeletePage throws, the clearing call is not reached.
                    SetStatusbarInfoMessage(frmDocReview_lng.STB_DeletingPage)
                    CtlDocumentReview1.DeletePage()
                    SetStatusbarInfoMessage(String.Empty)
                End If

            Case "DeleteDocument", "DeleteDocument2"
                SetStatusbarInfoMessage(frmDocReview_lng.STB_DeletingDocument)
                CtlDocumentReview1.DeleteDocument(False)
                SetStatusbarInfoMessage(String.Empty)

            Case "BestFit", "BestFit2"
                CtlDocumentReview1.ViewerZoomMode(MpsZoomMode.BestFit)

            Case "About"
                ' Timers are held for the whole time ShowAbout runs and are released once it
                ' returns.
                _batchManagement.StopTimers()
                Main._oem.ShowAbout(Me)
                _batchManagement.ReleaseTimers()

            Case "Contents"
                _batchManagement.StopTimers()
                Main._oem.ShowHelp(0)
                _batchManagement.ReleaseTimers()


            ' Navigation is delegated to GotoDocument. The GotoOptions value picks an absolute
            ' target (first, last), a relative one (previous, next), or the previous or next
            ' problem document.
            Case "FirstDocument", "FirstDocument2"
                CtlDocumentReview1.GotoDocument(GotoOptions.FirstDocument)


            Case "PreviousDocument", "PreviousDocument2"
                CtlDocumentReview1.GotoDocument(GotoOptions.PreviousDocument)

            Case "NextDocument", "NextDocument2"
                CtlDocumentReview1.GotoDocument(GotoOptions.NextDocument)

            Case "LastDocument", "LastDocument2"
                CtlDocumentReview1.GotoDocument(GotoOptions.LastDocument)

            Case "NextProblem", "NextProblem2"
                CtlDocumentReview1.GotoDocument(GotoOptions.NextProblemDocument)

            Case "PreviousProblem", "PreviousProblem2"
                CtlDocumentReview1.GotoDocument(GotoOptions.PreviousProblemDocument)

            Case "Reject", "Reject2"
                CtlDocumentReview1.RejectSelectedDocument()

            Case "Unreject", "Unreject2"
                CtlDocumentReview1.UnRejectSelectedDocument()

            ' Rotation exists at three scopes: the current page here, the selected documents, and
            ' the whole batch further down.
            Case "RotateLeft", "RotateLeft2"
                CtlDocumentReview1.RotatePageLeft()

            Case "RotateRight", "RotateRight2"
                CtlDocumentReview1.RotatePageRight()

            ' "PageRotate1802" is the key "PageRotate180" with the copy suffix 2 added, the same
            ' pattern as "ZoomIn2".
            Case "PageRotate180", "PageRotate1802"
                CtlDocumentReview1.RotatePage180()

            Case "DocumentRotateLeft", "DocumentRotateLeft2"
                CtlDocumentReview1.RotateDocumentsLeft()

            Case "DocumentRotateRight", "DocumentRotateRight2"
                CtlDocumentReview1.RotateDocumentsRight()

            Case "DocumentRotate180", "DocumentRotate1802"
                CtlDocumentReview1.RotateDocuments180()

            Case "BatchRotateLeft", "BatchRotateLeft2"
                CtlDocumentReview1.RotateBatchLeft()

            Case "BatchRotateRight", "BatchRotateRight2"
                CtlDocumentReview1.RotateBatchRight()

            Case "BatchRotate180", "BatchRotate1802"
                CtlDocumentReview1.RotateBatch180()

            Case "Show Script"
                ' The script window belongs to the loaded project. With no project, an
                ' informational message box is shown and nothing else happens.
                If (_cscProject Is Nothing) Then
                    MessageBox.Show(frmDocReview_lng.NoBatchLoaded, Main._oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Else
                    _cscProject.ShowScriptWindow(String.Empty)
                End If

            Case "Settings"
                _batchManagement.StopTimers()
                OnShowSettings()
                _batchManagement.ReleaseTimers()

            Case "SelectLanguage"
                _batchManagement.StopTimers()
                ShowLanguageDialog()
                _batchManagement.ReleaseTimers()

            Case "Confirm", "Confirm2"
                CtlDocumentReview1.ConfirmDocumentClassFromMenu()

            ' The document is split before the current page, so that page starts the new document.
            Case "Split", "Split2"
                SetStatusbarInfoMessage(frmDocReview_lng.STB_SplittingDocument)
                CtlDocumentReview1.SplitBeforeCurrentPageInDocument()
                SetStatusbarInfoMessage(String.Empty)

            ' "MergeDocument" joins the current document to the one before it, while
            ' "MergeSelectedDocuments" merges the whole selection. Both show the same status text.
            Case "MergeDocument", "MergeDocument2"
                SetStatusbarInfoMessage(frmDocReview_lng.STB_MergingDocument)
                CtlDocumentReview1.MergeToPreviousDocument()
                SetStatusbarInfoMessage(String.Empty)

            Case "MergeSelectedDocuments", "MergeSelectedDocuments2"
                SetStatusbarInfoMessage(frmDocReview_lng.STB_MergingDocument)
                CtlDocumentReview1.MergeDocuments()
                SetStatusbarInfoMessage(String.Empty)

            Case "Force valid", "Force valid2"
                ' Forcing applies to the selected document when there is one, and otherwise to the
                ' folder. Clearing the force below uses the same rule.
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

            ' The four move tools differ only in the MoveOptions value passed: to the start, one
            ' place up, one place down, or to the end.
            Case "MoveToBeginDocument", "MoveToBeginDocument2"
                SetStatusbarInfoMessage(frmDocReview_lng.STB_MovingDocument)
                CtlDocumentReview1.MoveDocumentTo(MoveOptions.ToBeginDocument)
                SetStatusbarInfoMessage(String.Empty)

            Case "MoveUpDocument", "MoveUpDocument2"
                SetStatusbarInfoMessage(frmDocReview_lng.STB_MovingDocument)
                CtlDocumentReview1.MoveDocumentTo(MoveOptions.UpDocument)
                SetStatusbarInfoMessage(String.Empty)

            Case "MoveDownDocument", "MoveDownDocument2"
                SetStatusbarInfoMessage(frmDocReview_lng.STB_MovingDocument)
                CtlDocumentReview1.MoveDocumentTo(MoveOptions.DownDocument)
                SetStatusbarInfoMessage(String.Empty)

            Case "MoveToEndDocument", "MoveToEndDocument2"
                SetStatusbarInfoMessage(frmDocReview_lng.STB_MovingDocument)
                CtlDocumentReview1.MoveDocumentTo(MoveOptions.ToEndDocument)
                SetStatusbarInfoMessage(String.Empty)

            Case "MarkDocument"
                OnMarkDocument()

            Case "CopyPage"
                ' Copying requires exactly one selected document with an index of 0 or more, and
                ' focus must not be in the viewer. The conditions use And, so all three properties
                ' are read even when the first one fails.
                If (1 = CtlDocumentReview1.SelectedDocumentsCount And 0 <= CtlDocumentReview1.SelectedDocumentIndex And Not CtlDocumentReview1.IsInViewer) Then
                    ' When CopyPage and CopyDocument have different shortcuts, the clicked tool
                    ' decides what is copied. When they share one, the keystroke is ambiguous, so
                    ' the selected document's copy status decides instead.
                    If Not utmVal.Tools.Item("CopyPage").SharedProps.Shortcut.Equals(utmVal.Tools.Item("CopyDocument").SharedProps.Shortcut) Then
                        If 0 < CtlDocumentReview1.SelectedDocumentsCount Then
                            CtlDocumentReview1.CopySelectedPage()
                        End If
                    Else
                        ' A page is copied only if the document's copy status says to copy a page
                        ' and the page structure is not read-only. In every other case the whole
                        ' document is copied.
                        If CtlDocumentReview1.DocumentCopyStatusIsToCopyPage(CtlDocumentReview1.SelectedDocumentIndex) AndAlso
                                Not CtlDocumentReview1.IsPageStructureReadOnly Then
                            CtlDocumentReview1.CopySelectedPage()
                        Else
                            CtlDocumentReview1.CopySelectedDocument()
                        End If
                    End If
                End If
                ' Menu states are refreshed after every CopyPage click, even when the guard above
                ' skipped the copy.
                UpdateMenuItems()

            Case "CopyPageToNewDocument", "CopyPageToNewDocument2"
                CtlDocumentReview1.CopySelectedPageToNewDocument()

            Case "CopyDocument"
                ' This mirrors the CopyPage branch, except that with distinct shortcuts it always
                ' copies the document. A change to the shared-shortcut rule must be made in both
                ' places.
                If (1 = CtlDocumentReview1.SelectedDocumentsCount And 0 <= CtlDocumentReview1.SelectedDocumentIndex And Not CtlDocumentReview1.IsInViewer) Then
                    If Not utmVal.Tools.Item("CopyPage").SharedProps.Shortcut.Equals(utmVal.Tools.Item("CopyDocument").SharedProps.Shortcut) Then
                        CtlDocumentReview1.CopySelectedDocument()
                    Else
                        If CtlDocumentReview1.DocumentCopyStatusIsToCopyPage(CtlDocumentReview1.SelectedDocumentIndex) AndAlso
                                Not CtlDocumentReview1.IsPageStructureReadOnly Then
                            CtlDocumentReview1.CopySelectedPage()
                        Else
                            CtlDocumentReview1.CopySelectedDocument()
                        End If
                    End If
                End If
                UpdateMenuItems()

            Case "Paste"
                ' Paste needs both CanPaste and focus outside the viewer. Menu states are
                ' refreshed afterwards whether or not anything was pasted.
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

            ' Page moves act on the selected page within the selected document. "Up" and "Down"
            ' map to the control's Left and Right moves, one position earlier or later.
            Case "Page Move to beginning"
                CtlDocumentReview1.MoveSelectedPageOnSelectedDocumentToStart()
            Case "Page Move to end"
                CtlDocumentReview1.MoveSelectedPageOnSelectedDocumentToTheEnd()
            Case "Page Move Up"
                CtlDocumentReview1.MoveSelectedPageOnSelectedDocumentLeft()
            Case "Page Move Down"
                CtlDocumentReview1.MoveSelectedPageOnSelectedDocumentRight()

            Case "InsertAnnotation"
                ' InsertAnnotation is a state button, and its Checked value after the click
                ' decides whether insertion is turned on or off.
                If CType(e.Tool, StateButtonTool).Checked Then
                    CtlDocumentReview1.EnableAnnotationInsertion()
                Else
                    CtlDocumentReview1.DisableAnnotationInsertion()
                End If

            Case "ShowAnnotations"
                ' Inserting annotations is enabled only while annotations are shown. Hiding them
                ' also unchecks InsertAnnotation, so insertion cannot stay on while annotations
                ' are hidden.
                utmVal.Tools.Item("InsertAnnotation").SharedProps.Enabled =
                        CType(utmVal.Tools.Item("ShowAnnotations"), StateButtonTool).Checked
                If Not CType(utmVal.Tools.Item("ShowAnnotations"), StateButtonTool).Checked Then
                    CType(utmVal.Tools.Item("InsertAnnotation"), StateButtonTool).Checked = False
                End If
                ' e.Tool here is the ShowAnnotations button itself, so its Checked value sets the
                ' viewer's annotation visibility.
                CtlDocumentReview1.AnnotationViewState(CType(e.Tool, StateButtonTool).Checked)
            Case "EnableMarkMode"
                OnEnableMarkMode()
            Case Else
                ' Any other key is forwarded only if a "custom" popup menu exists and contains
                ' that key. Other unknown keys are ignored after being logged.
                If (utmVal.Tools.Exists("custom") AndAlso
                        CType(utmVal.Tools.Item("custom"), PopupMenuTool).Tools.Exists(e.Tool.Key)) Then
                    CtlDocumentReview1.CustomMenuClick(e.Tool.Key)
                End If
        End Select
    End Sub

End Class
