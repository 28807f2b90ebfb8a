' Recomputes the enabled, checked and caption state of the utmVal toolbar tools from whether a
' batch is open, what the batch allows (annotations, delete, copy/paste) and what
' CtlDocumentReview1 reports about the current selection. InitGUI applies its rules in sections,
' and later sections overwrite tools set by earlier ones: the selection-count block and the
' single-document-folder block override the general navigation, merge, split, delete and copy
' rules. The method can be called repeatedly; _skipInitGUI short-circuits it entirely and
' _firstInitGUICall makes user settings apply only on the first full pass. After the tool states
' are set, it refreshes the script menu, the sort option and the duplicated tools.
Option Explicit On

Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.Cascade.XDoc
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinTabControl
Imports Galtarix.ProjectExtension
Imports Galtarix.Reporting.Integration
Imports Galtarix.Capture.SDK.Data
Imports System.Linq
Imports Galtarix.DocumentReview.Interfaces

Partial Public Class frmDocReview
    Inherits System.Windows.Forms.Form

#Region "InitGUI"

    '=======================================================================
    '
    ' SUB:      InitGUI
    '
    ' PURPOSE:  Initialize the GUI
    '
    ' PARAMETERS:
    '     bActivate - Indicates whether to activate menus and buttons
    '
    '=======================================================================
    Friend Sub InitGUI(Optional ByVal bActivate As Boolean = True)

        ' With _skipInitGUI set, nothing is touched, including the user-settings, script-menu,
        ' sort and duplicated-tool steps at the end, so every tool keeps its last state.
        If _skipInitGUI Then
            Exit Sub
        End If
        ' bFinishedFirstInit carries the one-time first-call fact to the end of the method, so
        ' that ApplyUserSettings runs after the tool states are set; the flag is consumed even
        ' when bActivate is False.
        Dim bFinishedFirstInit As Boolean = False
        If (_firstInitGUICall) Then
            'Perform the initialization that needs to be done after the control is created
            _firstInitGUICall = False
            ' _firstInitGUICall is cleared here and never set again in this method, so a second
            ' call never re-applies user settings.
            bFinishedFirstInit = True
        End If

        ' With bActivate False, the Else branch disables a fixed list of tools whatever the batch
        ' state; tools not in that list, such as EnableMarkMode, MarkDocument, PageRotate180, the
        ' document and batch rotate items and CopyPageToNewDocument, keep their previous state.
        If bActivate Then
            ' GUI Elements enabled / disabled based on whether we have a batch open or not
            Dim bIsBatchOpen As Boolean = ((_batchManagement IsNot Nothing) AndAlso (_batchManagement.ActiveBatch IsNot Nothing))

            ' Enable / disable the Batch Menu
            utmVal.Tools("CloseBatch").SharedProps.Enabled = bIsBatchOpen
            ' bIsBatchOpen needs both _batchManagement and its ActiveBatch to be non-null; every
            ' later read of ActiveBatch members is guarded by it through AndAlso, so no section
            ' touches a missing batch.
            utmVal.Tools("SuspendBatch").SharedProps.Enabled = bIsBatchOpen
            ' When in standalone mode the "Open Batch..." item is available, Terminate on batch close is not set (e.g. Application.exe) and no selfcontained script is visible
            utmVal.Tools("OpenBatch").SharedProps.Enabled = Not Main.TerminateOnBatchClose And Not _scriptVisible
            utmVal.Tools("ZoomIn").SharedProps.Enabled = bIsBatchOpen
            utmVal.Tools("ZoomOut").SharedProps.Enabled = bIsBatchOpen
            utmVal.Tools("BestFit").SharedProps.Enabled = bIsBatchOpen
            utmVal.Tools("EnableMarkMode").SharedProps.Enabled = bIsBatchOpen

            ' enable / disable the MarkDocument Menu item
            utmVal.Tools("MarkDocument").SharedProps.Enabled = bIsBatchOpen And DirectCast(utmVal.Tools("EnableMarkMode"), StateButtonTool).Checked

            ' Display Color Image is disabled on every path through this method, in both the
            ' activated and the deactivated branch.
            utmVal.Tools("Display Color Image...").SharedProps.Enabled = False

            ' Enable / disable the annotations items
            If ((bIsBatchOpen) AndAlso (_batchManagement.ActiveBatch.DRAllowAnnotations)) Then
                utmVal.Tools("ShowAnnotations").SharedProps.Enabled = True

                ' While annotations are allowed, InsertAnnotation is unchecked on every refresh,
                ' whatever its enabled state becomes next.
                DirectCast(utmVal.Tools("InsertAnnotation"), StateButtonTool).Checked = False

                ' InsertAnnotation is enabled only when a document is selected and ShowAnnotations
                ' is checked; the non-short-circuit And calls IsDocumentSelected even when
                ' ShowAnnotations is unchecked.
                If (CtlDocumentReview1.IsDocumentSelected() And DirectCast(utmVal.Tools("ShowAnnotations"), StateButtonTool).Checked) Then
                    utmVal.Tools("InsertAnnotation").SharedProps.Enabled = True
                Else
                    utmVal.Tools("InsertAnnotation").SharedProps.Enabled = False
                End If
            Else
                utmVal.Tools("ShowAnnotations").SharedProps.Enabled = False
                utmVal.Tools("InsertAnnotation").SharedProps.Enabled = False
                ' Unchecking ShowAnnotations here means a batch without annotation rights always
                ' starts with annotations hidden.
                DirectCast(utmVal.Tools("ShowAnnotations"), StateButtonTool).Checked = False
            End If

            ' UpdateMenuItems runs between the annotation section and the navigation section, so
            ' for any tool it shares with the later sections, the later assignment in this method
            ' is the one that stays.
            UpdateMenuItems()

            ' Enable / disable the Document Menu
            If bIsBatchOpen Then
                ' A negative SelectedDocumentIndex means no document is selected: backward
                ' navigation is off, Next and Last stay on, and copy and page-move items are off;
                ' the selection block further down may set CopyDocument and CopyPage again.
                If CtlDocumentReview1.SelectedDocumentIndex < 0 Then
                    utmVal.Tools("PreviousDocument").SharedProps.Enabled = False
                    utmVal.Tools("FirstDocument").SharedProps.Enabled = False
                    utmVal.Tools("NextDocument").SharedProps.Enabled = True
                    utmVal.Tools("LastDocument").SharedProps.Enabled = True
                    'Set the property of "Copy Document" 
                    utmVal.Tools("CopyDocument").SharedProps.Enabled = False

                    'Set the property of "Copy page"
                    utmVal.Tools("CopyPage").SharedProps.Enabled = False

                    'Disable the page move items
                    utmVal.Tools("Page Move to end").SharedProps.Enabled = False
                    utmVal.Tools("Page Move to beginning").SharedProps.Enabled = False
                    utmVal.Tools("Page Move Up").SharedProps.Enabled = False
                    utmVal.Tools("Page Move Down").SharedProps.Enabled = False
                Else
                    ' Page moves need at least two pages and a writable page structure. For
                    ' example, with 3 pages, page index 0 allows only end and down, index 2 allows
                    ' only beginning and up, and index 1 allows all four.
                    If CtlDocumentReview1.SelectedDocumentNumPages > 1 Then
                        If CtlDocumentReview1.SelectedPageIndex > 0 AndAlso Not CtlDocumentReview1.IsPageStructureReadOnly Then
                            utmVal.Tools("Page Move to beginning").SharedProps.Enabled = True
                            utmVal.Tools("Page Move Up").SharedProps.Enabled = True
                        Else
                            utmVal.Tools("Page Move to beginning").SharedProps.Enabled = False
                            utmVal.Tools("Page Move Up").SharedProps.Enabled = False
                        End If

                        If CtlDocumentReview1.SelectedPageIndex < CtlDocumentReview1.SelectedDocumentNumPages - 1 AndAlso Not CtlDocumentReview1.IsPageStructureReadOnly Then
                            utmVal.Tools("Page Move to end").SharedProps.Enabled = True
                            utmVal.Tools("Page Move Down").SharedProps.Enabled = True
                        Else
                            utmVal.Tools("Page Move to end").SharedProps.Enabled = False
                            utmVal.Tools("Page Move Down").SharedProps.Enabled = False
                        End If

                    Else
                        utmVal.Tools("Page Move to end").SharedProps.Enabled = False
                        utmVal.Tools("Page Move to beginning").SharedProps.Enabled = False
                        utmVal.Tools("Page Move Up").SharedProps.Enabled = False
                        utmVal.Tools("Page Move Down").SharedProps.Enabled = False

                    End If
                    ' The first document (index 0) has nothing before it, so Previous and First
                    ' are enabled only for index 1 and above.
                    If CtlDocumentReview1.SelectedDocumentIndex > 0 Then
                        utmVal.Tools("PreviousDocument").SharedProps.Enabled = True
                        utmVal.Tools("FirstDocument").SharedProps.Enabled = True
                    Else
                        utmVal.Tools("PreviousDocument").SharedProps.Enabled = False
                        utmVal.Tools("FirstDocument").SharedProps.Enabled = False
                    End If
                    ' Next and Last are compared with the total document count over the root
                    ' folder. For example, with 5 documents, index 4 disables both and index 3
                    ' enables both; without an XRootFolder both are disabled.
                    If (bIsBatchOpen) AndAlso (_batchManagement.ActiveBatch.XRootFolder IsNot Nothing) Then
                        If CtlDocumentReview1.SelectedDocumentIndex = (DirectCast(_batchManagement.ActiveBatch.XRootFolder, ICscXFolder).GetTotalDocumentCount() - 1) Then
                            utmVal.Tools("NextDocument").SharedProps.Enabled = False
                            utmVal.Tools("LastDocument").SharedProps.Enabled = False
                        Else
                            utmVal.Tools("NextDocument").SharedProps.Enabled = True
                            utmVal.Tools("LastDocument").SharedProps.Enabled = True
                        End If
                    Else
                        utmVal.Tools("NextDocument").SharedProps.Enabled = False
                        utmVal.Tools("LastDocument").SharedProps.Enabled = False
                    End If
                End If
            Else
                utmVal.Tools("PreviousDocument").SharedProps.Enabled = False
                utmVal.Tools("FirstDocument").SharedProps.Enabled = False
                utmVal.Tools("NextDocument").SharedProps.Enabled = False
                utmVal.Tools("LastDocument").SharedProps.Enabled = False
                utmVal.Tools("CopyDocument").SharedProps.Enabled = False
                utmVal.Tools("CopyPage").SharedProps.Enabled = False
                utmVal.Tools("Page Move to end").SharedProps.Enabled = False
                utmVal.Tools("Page Move to beginning").SharedProps.Enabled = False
                utmVal.Tools("Page Move Up").SharedProps.Enabled = False
                utmVal.Tools("Page Move Down").SharedProps.Enabled = False
            End If

            If (bIsBatchOpen) Then
                ' Split requires a selected document with more than one page and a selected page
                ' after the first. For example, in a 4-page document, page index 0 disables it and
                ' page index 2 enables it, provided restructuring is enabled and the page
                ' structure is writable.
                If CtlDocumentReview1.SelectedDocumentNumPages = 1 Then
                    utmVal.Tools("Split").SharedProps.Enabled = False
                ElseIf CtlDocumentReview1.SelectedDocumentIndex = -1 Then
                    utmVal.Tools("Split").SharedProps.Enabled = False
                ElseIf CtlDocumentReview1.SelectedPageIndex > 0 Then
                    utmVal.Tools("Split").SharedProps.Enabled = (CtlDocumentReview1.IsRestructureEnabled AndAlso Not CtlDocumentReview1.IsPageStructureReadOnly)
                Else
                    utmVal.Tools("Split").SharedProps.Enabled = False
                End If
            Else
                utmVal.Tools("Split").SharedProps.Enabled = False
            End If

            ' Enable / disable the merge into previous document option from the Document menu
            If bIsBatchOpen Then
                ' Any exception raised by the control while answering the merge queries leaves
                ' MergeDocument disabled instead of stopping the refresh.
                Try
                    ' An index below 1 covers both no selection (-1) and the first document (0);
                    ' neither has a preceding document to merge into.
                    If CtlDocumentReview1.SelectedDocumentIndex < 1 Then
                        ' This is the first document.  Thus, there is no preceding document.  Disable MergeDocument menu
                        utmVal.Tools("MergeDocument").SharedProps.Enabled = False
                    Else
                        utmVal.Tools("MergeDocument").SharedProps.Enabled = CtlDocumentReview1.IsRestructureEnabled AndAlso Not CtlDocumentReview1.IsPageStructureReadOnly AndAlso Not CtlDocumentReview1.IsPreviousNodeReadOnly
                    End If
                Catch ex As Exception
                    utmVal.Tools("MergeDocument").SharedProps.Enabled = False
                End Try
            Else
                utmVal.Tools("MergeDocument").SharedProps.Enabled = False
            End If

            ' Enable / disable the rotate items in the Image menu
            Dim bMayRotatePage As Boolean = CtlDocumentReview1.CanRotatePage()
            utmVal.Tools("RotateLeft").SharedProps.Enabled = bMayRotatePage
            utmVal.Tools("RotateRight").SharedProps.Enabled = bMayRotatePage
            utmVal.Tools("PageRotate180").SharedProps.Enabled = bMayRotatePage
            Dim bMayRotateDocument As Boolean = CtlDocumentReview1.CanRotateDocument()
            utmVal.Tools("DocumentRotateLeft").SharedProps.Enabled = bMayRotateDocument
            utmVal.Tools("DocumentRotateRight").SharedProps.Enabled = bMayRotateDocument
            utmVal.Tools("DocumentRotate180").SharedProps.Enabled = bMayRotateDocument
            Dim bMayRotateBatch As Boolean = CtlDocumentReview1.CanRotateBatch()
            utmVal.Tools("BatchRotateLeft").SharedProps.Enabled = bMayRotateBatch
            utmVal.Tools("BatchRotateRight").SharedProps.Enabled = bMayRotateBatch
            utmVal.Tools("BatchRotate180").SharedProps.Enabled = bMayRotateBatch

            'Enable / disable the "CopyPage to New Document"
            Dim bCopyPageToNewDocument As Boolean = bIsBatchOpen AndAlso _batchManagement.ActiveBatch.DRAllowCopyPaste AndAlso CtlDocumentReview1.CanCopyPageToNewDocument()
            utmVal.Tools("CopyPageToNewDocument").SharedProps.Enabled = bCopyPageToNewDocument

            ' Problem navigation compares the first and last problem indexes with the selected
            ' document. For example, with problems at 2 and 7, index 5 enables both, and index 7
            ' enables only Previous; with no selection (-1) and a problem at 0, only Next is
            ' enabled.
            If bIsBatchOpen AndAlso CtlDocumentReview1.NumberOfProblems() > 0 Then
                If CtlDocumentReview1.FirstProblemIndex >= CtlDocumentReview1.SelectedDocumentIndex Then
                    utmVal.Tools("PreviousProblem").SharedProps.Enabled = False
                Else
                    utmVal.Tools("PreviousProblem").SharedProps.Enabled = True
                End If

                If CtlDocumentReview1.LastProblemIndex <= CtlDocumentReview1.SelectedDocumentIndex Then
                    utmVal.Tools("NextProblem").SharedProps.Enabled = False
                Else
                    utmVal.Tools("NextProblem").SharedProps.Enabled = True
                End If
            Else
                utmVal.Tools("PreviousProblem").SharedProps.Enabled = False
                utmVal.Tools("NextProblem").SharedProps.Enabled = False
            End If

            ' Enable / disable the Reclassify menu
            If (bIsBatchOpen) AndAlso CtlDocumentReview1.IsDocumentSelected() Then
                utmVal.Tools("Reclassify").SharedProps.Enabled = True
            Else
                utmVal.Tools("Reclassify").SharedProps.Enabled = False
            End If

            ' Enable /disable confirm from Paste class rule
            If (bIsBatchOpen) AndAlso CtlDocumentReview1.IsSuggestedClass Then
                utmVal.Tools("Confirm").SharedProps.Enabled = True
            Else
                utmVal.Tools("Confirm").SharedProps.Enabled = False
            End If

            ' Enable / disable the reject / unreject menu
            Dim bMayReject As Boolean
            ' Both flags start as False, so whichever one CanRejectUnreject leaves unset keeps its
            ' menu item disabled.
            Dim bMayUnreject As Boolean
            CtlDocumentReview1.CanRejectUnreject(bMayReject, bMayUnreject)
            utmVal.Tools("Reject").SharedProps.Enabled = bMayReject
            utmVal.Tools("Unreject").SharedProps.Enabled = bMayUnreject

            ' We can delete a page only when a document or a page is selected
            If bIsBatchOpen Then
                If CtlDocumentReview1.IsDocumentSelected() Then
                    utmVal.Tools("DeletePage").SharedProps.Enabled = _batchManagement.ActiveBatch.DRAllowDelete AndAlso Not CtlDocumentReview1.IsPageStructureReadOnly
                    ' We can delete the document only when a document or a page is selected
                    utmVal.Tools("DeleteDocument").SharedProps.Enabled = _batchManagement.ActiveBatch.DRAllowDelete
                Else
                    utmVal.Tools("DeletePage").SharedProps.Enabled = False
                    utmVal.Tools("DeleteDocument").SharedProps.Enabled = False
                End If
            Else
                utmVal.Tools("DeletePage").SharedProps.Enabled = False
                utmVal.Tools("DeleteDocument").SharedProps.Enabled = False
            End If

            ' Enable / disable the Expand All and Collapse All menu items
            utmVal.Tools("ExpandAll").SharedProps.Enabled = bIsBatchOpen
            utmVal.Tools("CollapseAll").SharedProps.Enabled = bIsBatchOpen

            ' This selection-count block runs after the general rules and overrides many of them,
            ' so a rule moved above it can be silently replaced; ToList takes the selection once
            ' so Count is not re-enumerated.
            If bIsBatchOpen Then
                Dim selection As IList(Of Galtarix.DocumentReview.Interfaces.INode) = (CtlDocumentReview1.GetSelectedNodes()).ToList()
                If (selection.Count > 1) Then
                    ' The Enable* properties of the control are read only after
                    ' SetCrudMultiSelectionMenu has run in the multi-selection case.
                    CtlDocumentReview1.SetCrudMultiSelectionMenu()
                    utmVal.Tools("MergeDocument").SharedProps.Enabled = CtlDocumentReview1.EnableMergeToPrevious
                    utmVal.Tools("MergeSelectedDocuments").SharedProps.Enabled = CtlDocumentReview1.EnableMerge
                    'Disable reclassify menu when multiple nodes are selected
                    utmVal.Tools("Reclassify").SharedProps.Enabled = False
                    utmVal.Tools("Force Valid").SharedProps.Enabled = False
                    utmVal.Tools("Clear force valid").SharedProps.Enabled = False
                    utmVal.Tools("DeletePage").SharedProps.Enabled = False
                    ' Because of this later assignment, MergeDocument always ends disabled when
                    ' several nodes are selected, whatever EnableMergeToPrevious returned.
                    utmVal.Tools("MergeDocument").SharedProps.Enabled = False
                    utmVal.Tools("Split").SharedProps.Enabled = False
                    utmVal.Tools("PreviousDocument").SharedProps.Enabled = False
                    utmVal.Tools("FirstDocument").SharedProps.Enabled = False
                    utmVal.Tools("NextDocument").SharedProps.Enabled = False
                    utmVal.Tools("LastDocument").SharedProps.Enabled = False
                    utmVal.Tools("PreviousProblem").SharedProps.Enabled = False
                    utmVal.Tools("NextProblem").SharedProps.Enabled = False
                    'Set multi selection state
                    utmVal.Tools("DeleteDocument").SharedProps.Enabled = CtlDocumentReview1.EnableDelete
                    utmVal.Tools("Confirm").SharedProps.Enabled = CtlDocumentReview1.EnableConfirm
                    utmVal.Tools("MoveToBeginDocument").SharedProps.Enabled = False
                    utmVal.Tools("MoveUpDocument").SharedProps.Enabled = False
                    utmVal.Tools("MoveDownDocument").SharedProps.Enabled = False
                    utmVal.Tools("MoveToEndDocument").SharedProps.Enabled = False
                    ' The caption switches to the plural resource for multi-selection; the
                    ' single-selection, empty-selection and no-batch branches restore the singular
                    ' text, so the caption follows the selection on every activated refresh.
                    DirectCast(utmVal.Tools("DeleteDocument").SharedProps, ToolPropsBase).Caption = My.Resources.frmDocReview_lng.MenuDeleteDocuments
                    utmVal.Tools("CopyDocument").SharedProps.Enabled = False
                    utmVal.Tools("CopyPage").SharedProps.Enabled = False
                    ' Paste is never enabled anywhere in this method; it is only disabled in some
                    ' branches and otherwise keeps its state.
                    utmVal.Tools("Paste").SharedProps.Enabled = False

                ElseIf (selection.Count = 1) Then
                    ' With exactly one node selected, SetMoveMenuEnabledState runs before the
                    ' EnableMove* properties are read, and Force valid and Clear force valid
                    ' follow whether a forcible or forced folder or document is selected.
                    CtlDocumentReview1.SetMoveMenuEnabledState()
                    utmVal.Tools("Force Valid").SharedProps.Enabled = CtlDocumentReview1.IsForcableFolderSelected() OrElse CtlDocumentReview1.IsForcableDocumentSelected()
                    utmVal.Tools("Clear force valid").SharedProps.Enabled = CtlDocumentReview1.IsForcedFolderSelected() OrElse CtlDocumentReview1.IsForcedDocumentSelected()
                    utmVal.Tools("MergeDocument").SharedProps.Enabled = CtlDocumentReview1.EnableMergeToPrevious
                    utmVal.Tools("MergeSelectedDocuments").SharedProps.Enabled = CtlDocumentReview1.EnableMerge
                    utmVal.Tools("MoveToBeginDocument").SharedProps.Enabled = CtlDocumentReview1.EnableMoveToBeginDocument
                    utmVal.Tools("MoveUpDocument").SharedProps.Enabled = CtlDocumentReview1.EnableMoveUpDocument
                    utmVal.Tools("MoveDownDocument").SharedProps.Enabled = CtlDocumentReview1.EnableMoveDownDocument
                    utmVal.Tools("MoveToEndDocument").SharedProps.Enabled = CtlDocumentReview1.EnableMoveToEndDocument
                    DirectCast(utmVal.Tools("DeleteDocument").SharedProps, ToolPropsBase).Caption = My.Resources.frmDocReview_lng.MenuDeleteDocument

                    ' Copy items need a selected document; without one, Copy Document, Copy Page
                    ' and Paste are all disabled.
                    If CtlDocumentReview1.SelectedDocumentIndex < 0 Then
                        utmVal.Tools("CopyDocument").SharedProps.Enabled = False
                        utmVal.Tools("CopyPage").SharedProps.Enabled = False
                        utmVal.Tools("Paste").SharedProps.Enabled = False
                    Else
                        ' The selection is queried again here; in this branch it held one node, so
                        ' Copy Document is enabled unless that count differs on re-query.
                        If CtlDocumentReview1.GetSelectedNodes().Count() = 1 Then
                            'Set the property of "Copy Document"
                            utmVal.Tools("CopyDocument").SharedProps.Enabled = True
                        Else
                            'Set the property of "Copy Document"
                            utmVal.Tools("CopyDocument").SharedProps.Enabled = False
                        End If

                        ' Copy Page is off in mark mode and when the page structure is read-only.
                        If CtlDocumentReview1.IsMarkMode = False Then
                            'Set the property of "Copy Page"
                            utmVal.Tools("CopyPage").SharedProps.Enabled = (Not CtlDocumentReview1.IsPageStructureReadOnly)
                        Else
                            'Set the property of "Copy Page"
                            utmVal.Tools("CopyPage").SharedProps.Enabled = False
                        End If
                    End If

                Else

                    ' With no node selected, navigation, Reclassify, DeletePage, Split and
                    ' DeleteDocument are off, while force-valid, merge and move items still follow
                    ' what the control reports.
                    CtlDocumentReview1.SetMoveMenuEnabledState()
                    utmVal.Tools("PreviousDocument").SharedProps.Enabled = False
                    utmVal.Tools("FirstDocument").SharedProps.Enabled = False
                    utmVal.Tools("NextDocument").SharedProps.Enabled = False
                    utmVal.Tools("LastDocument").SharedProps.Enabled = False
                    utmVal.Tools("Reclassify").SharedProps.Enabled = False
                    utmVal.Tools("Force Valid").SharedProps.Enabled = CtlDocumentReview1.IsForcableFolderSelected() OrElse CtlDocumentReview1.IsForcableDocumentSelected()
                    utmVal.Tools("Clear force valid").SharedProps.Enabled = CtlDocumentReview1.IsForcedFolderSelected() OrElse CtlDocumentReview1.IsForcedDocumentSelected()
                    utmVal.Tools("DeletePage").SharedProps.Enabled = False
                    utmVal.Tools("MergeDocument").SharedProps.Enabled = CtlDocumentReview1.EnableMergeToPrevious
                    utmVal.Tools("MergeSelectedDocuments").SharedProps.Enabled = CtlDocumentReview1.EnableMerge
                    utmVal.Tools("Split").SharedProps.Enabled = False
                    utmVal.Tools("MoveToBeginDocument").SharedProps.Enabled = CtlDocumentReview1.EnableMoveToBeginDocument
                    utmVal.Tools("MoveUpDocument").SharedProps.Enabled = CtlDocumentReview1.EnableMoveUpDocument
                    utmVal.Tools("MoveDownDocument").SharedProps.Enabled = CtlDocumentReview1.EnableMoveDownDocument
                    utmVal.Tools("MoveToEndDocument").SharedProps.Enabled = CtlDocumentReview1.EnableMoveToEndDocument

                    utmVal.Tools("DeleteDocument").SharedProps.Enabled = False
                    DirectCast(utmVal.Tools("DeleteDocument").SharedProps, ToolPropsBase).Caption = My.Resources.frmDocReview_lng.MenuDeleteDocument

                    If CtlDocumentReview1.SelectedDocumentIndex < 0 Then
                        utmVal.Tools("CopyDocument").SharedProps.Enabled = False
                        utmVal.Tools("CopyPage").SharedProps.Enabled = False
                        utmVal.Tools("Paste").SharedProps.Enabled = False
                    Else
                        ' In this branch the earlier selection list was empty, so Copy Document is
                        ' enabled only if the re-query now returns exactly one node.
                        If CtlDocumentReview1.GetSelectedNodes().Count() = 1 Then
                            'Set the property of "Copy Document"
                            utmVal.Tools("CopyDocument").SharedProps.Enabled = True
                        Else
                            'Set the property of "Copy Document"
                            utmVal.Tools("CopyDocument").SharedProps.Enabled = False
                        End If

                        If CtlDocumentReview1.IsMarkMode = False Then
                            'Set the property of "Copy Page"
                            utmVal.Tools("CopyPage").SharedProps.Enabled = (Not CtlDocumentReview1.IsPageStructureReadOnly)
                        Else
                            'Set the property of "Copy Page"
                            utmVal.Tools("CopyPage").SharedProps.Enabled = False
                        End If
                    End If


                End If
            Else
                ' Without a batch, the merge and move items are off and the Delete Document
                ' caption is reset to its singular text.
                utmVal.Tools("MergeSelectedDocuments").SharedProps.Enabled = False
                utmVal.Tools("MoveToBeginDocument").SharedProps.Enabled = False
                utmVal.Tools("MoveUpDocument").SharedProps.Enabled = False
                utmVal.Tools("MoveDownDocument").SharedProps.Enabled = False
                utmVal.Tools("MoveToEndDocument").SharedProps.Enabled = False
                DirectCast(utmVal.Tools("DeleteDocument").SharedProps, ToolPropsBase).Caption = My.Resources.frmDocReview_lng.MenuDeleteDocument
                utmVal.Tools("CopyDocument").SharedProps.Enabled = False
                utmVal.Tools("CopyPage").SharedProps.Enabled = False
                utmVal.Tools("Paste").SharedProps.Enabled = False
            End If

            If (bIsBatchOpen) Then
                ' The last document of a folder cannot be deleted. For example, a folder holding
                ' one 3-page document still allows DeletePage but not DeleteDocument, and with a
                ' single page both are off; since this runs last, it also overrides the
                ' multi-selection EnableDelete.
                If CtlDocumentReview1.SelectedFolderNumDocuments = 1 Then
                    utmVal.Tools("DeleteDocument").SharedProps.Enabled = False
                    If CtlDocumentReview1.SelectedDocumentNumPages = 1 Then
                        utmVal.Tools("DeletePage").SharedProps.Enabled = False
                    End If
                End If
            Else
                utmVal.Tools("DeleteDocument").SharedProps.Enabled = False
                utmVal.Tools("DeletePage").SharedProps.Enabled = False
            End If
        Else
            ' Deactivation disables a fixed set of tools in one place, whatever batch or selection
            ' state exists.
            utmVal.Tools("CloseBatch").SharedProps.Enabled = False
            utmVal.Tools("SuspendBatch").SharedProps.Enabled = False
            utmVal.Tools("OpenBatch").SharedProps.Enabled = False
            utmVal.Tools("ZoomIn").SharedProps.Enabled = False
            utmVal.Tools("ZoomOut").SharedProps.Enabled = False
            utmVal.Tools("BestFit").SharedProps.Enabled = False
            utmVal.Tools("Display Color Image...").SharedProps.Enabled = False
            utmVal.Tools("ShowAnnotations").SharedProps.Enabled = False
            utmVal.Tools("InsertAnnotation").SharedProps.Enabled = False
            utmVal.Tools("FirstDocument").SharedProps.Enabled = False
            utmVal.Tools("PreviousDocument").SharedProps.Enabled = False
            utmVal.Tools("NextDocument").SharedProps.Enabled = False
            utmVal.Tools("LastDocument").SharedProps.Enabled = False
            utmVal.Tools("PreviousProblem").SharedProps.Enabled = False
            utmVal.Tools("NextProblem").SharedProps.Enabled = False
            utmVal.Tools("Confirm").SharedProps.Enabled = False
            utmVal.Tools("Reclassify").SharedProps.Enabled = False
            utmVal.Tools("Reject").SharedProps.Enabled = False
            utmVal.Tools("Unreject").SharedProps.Enabled = False
            utmVal.Tools("Split").SharedProps.Enabled = False
            utmVal.Tools("MergeDocument").SharedProps.Enabled = False
            utmVal.Tools("DeleteDocument").SharedProps.Enabled = False
            utmVal.Tools("ExpandAll").SharedProps.Enabled = False
            utmVal.Tools("CollapseAll").SharedProps.Enabled = False
            utmVal.Tools("RotateLeft").SharedProps.Enabled = False
            utmVal.Tools("RotateRight").SharedProps.Enabled = False
            utmVal.Tools("DeletePage").SharedProps.Enabled = False
            utmVal.Tools("Force valid").SharedProps.Enabled = False
            utmVal.Tools("Clear force valid").SharedProps.Enabled = False
            utmVal.Tools("MergeSelectedDocuments").SharedProps.Enabled = False
            utmVal.Tools("MoveToBeginDocument").SharedProps.Enabled = False
            utmVal.Tools("MoveUpDocument").SharedProps.Enabled = False
            utmVal.Tools("MoveDownDocument").SharedProps.Enabled = False
            utmVal.Tools("MoveToEndDocument").SharedProps.Enabled = False
            utmVal.Tools("CopyDocument").SharedProps.Enabled = False
            utmVal.Tools("CopyPage").SharedProps.Enabled = False
            utmVal.Tools("Paste").SharedProps.Enabled = False
            utmVal.Tools("Page Move to end").SharedProps.Enabled = False
            utmVal.Tools("Page Move to beginning").SharedProps.Enabled = False
            utmVal.Tools("Page Move Up").SharedProps.Enabled = False
            utmVal.Tools("Page Move Down").SharedProps.Enabled = False
        End If

        If bFinishedFirstInit Then
            ' User settings are applied once, after the first full pass has set the tool states.
            CtlDocumentReview1.ApplyUserSettings(_userSettings)
        End If

        ' The script menu, sort option and duplicated tools are refreshed on every call that
        ' passes the skip check, in both modes, after all the tool states above have been written.
        EnableDisableScriptMenu(bActivate)

        EnableDisableSortBatch()
        SetDuplicatedToolsStates()
    End Sub

#End Region

End Class
