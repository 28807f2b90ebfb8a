' Refreshes the enabled state of the review form's toolbar tools from the open batch and from what
' is selected in the document review control. InitGUI checks whether a batch is open, then asks
' CtlDocumentReview1 about the selected document, page, folder, problems and restructure
' permissions, and writes each tool's SharedProps.Enabled. The blocks run in a fixed order, and a
' later block overwrites any earlier result for the same tool, so the multi-selection block and
' the single-document-folder block decide last. When bActivate is False, every tool is switched
' off whatever the batch or selection. The first call that gets past the skip flag also pushes
' m_oUserSettings into the control. Every call that is not skipped ends by updating the script
' menu and calling SetDuplicatedToolsStates.
Option Strict Off
Option Explicit On

Imports System
Imports System.Text
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinToolbars
Imports Galtarix.AC7.BatchDef
Imports Galtarix.Cascade.XDoc

Imports Galtarix.Cascade.PDFDocument2

Partial Public Class frmDocReview
    Inherits Form
    Implements Galtarix.ProjectExtension.IApplication

    ''' <summary>
    ''' Recomputes the tool states in one pass. Most tools are set outright from the current batch
    ''' and selection rather than toggled, so the method can run again after any selection or batch
    ''' change. Passing False (the default is True) switches the toolbar tools off.
    ''' </summary>
    Friend Sub InitGUI(Optional ByVal bActivate As Boolean = True)
        ' The skip flag stops the whole refresh, including the one-time user settings step. A
        ' skipped first call therefore puts off ApplyUserSettings until the next call that gets
        ' through.
        If m_bSkipInitGUI Then
            Return
        End If

        Dim bApplyUserSettings As Boolean = False

        ' The first call that reaches this point clears m_bFirstInitGUICall and records in
        ' bApplyUserSettings that user settings must be applied at the end, after all tool states
        ' are set. Later calls leave it False.
        If m_bFirstInitGUICall Then
            m_bFirstInitGUICall = False
            bApplyUserSettings = True
        End If

        If (bActivate) Then
            ' A batch counts as open whenever modBatch.MailroomBatch is set. Most tools below
            ' depend on this value, and the later AndAlso checks that read MailroomBatch members
            ' are guarded by it.
            Dim bBatchIsOpen As Boolean = Not (modBatch.MailroomBatch Is Nothing)
            ' Tools that are reserved for active mode
            utmVal.Tools("CloseBatch").SharedProps.Enabled = bBatchIsOpen
            utmVal.Tools("SuspendBatch").SharedProps.Enabled = bBatchIsOpen
            ' OpenBatch does not look at whether a batch is already open. It is offered only when
            ' m_bTerminateOnCloseBatch and m_bScriptVisible are both False.
            utmVal.Tools("OpenBatch").SharedProps.Enabled = Not m_bTerminateOnCloseBatch And (Not m_bScriptVisible)
            utmVal.Tools("ZoomIn").SharedProps.Enabled = bBatchIsOpen
            utmVal.Tools("ZoomOut").SharedProps.Enabled = bBatchIsOpen
            utmVal.Tools("BestFit").SharedProps.Enabled = bBatchIsOpen
            ' Display Color Image... is turned off on every call, in both the active and the
            ' inactive branch.
            utmVal.Tools("Display Color Image...").SharedProps.Enabled = False

            ' Annotations need an open batch that allows them. AndAlso stops DRAllowAnnotations
            ' from being read when MailroomBatch is Nothing.
            If bBatchIsOpen AndAlso modBatch.MailroomBatch.DRAllowAnnotations Then
                utmVal.Tools("ShowAnnotations").SharedProps.Enabled = True

                Dim tool As StateButtonTool = utmVal.Tools("InsertAnnotation")
                ' Any checked state of InsertAnnotation is cleared on every refresh in this
                ' branch, before its enabled state is decided.
                tool.Checked = False
                ' Inserting is offered only while a document is selected and ShowAnnotations is
                ' checked. Unchecking ShowAnnotations therefore disables InsertAnnotation on the
                ' next refresh.
                If CtlDocumentReview1.IsDocumentSelected() And CType(utmVal.Tools("ShowAnnotations"), StateButtonTool).Checked Then
                    utmVal.Tools("InsertAnnotation").SharedProps.Enabled = True
                Else
                    utmVal.Tools("InsertAnnotation").SharedProps.Enabled = False
                End If
            Else
                utmVal.Tools("ShowAnnotations").SharedProps.Enabled = False
                utmVal.Tools("InsertAnnotation").SharedProps.Enabled = False

                ' ShowAnnotations is also unchecked here. When a later batch allows annotations,
                ' InsertAnnotation stays off until the user checks ShowAnnotations again.
                Dim tool As StateButtonTool = utmVal.Tools("ShowAnnotations")
                tool.Checked = False
            End If

            ' UpdateMenuItems runs before the blocks below. Where it and those blocks set the same
            ' tool, the value set below wins.
            UpdateMenuItems()

            '----- CAUTION
            ' For the "Page Move Up/Down" tool, we can rely on the value of the SelectedDocumentNumPages
            ' property because we are checking the property IsPageStructureReadOnly to be sure that we are
            ' allowed to Delete or Move Pages
            ' For the top level tool, the controller do not checks that condition!

            If bBatchIsOpen Then
                ' With no document selected (index below zero), Next and Last stay on so the user
                ' can still move forward to a document. Backward navigation, copying and page
                ' moves are off.
                If CtlDocumentReview1.SelectedDocumentIndex < 0 Then
                    utmVal.Tools("PreviousDocument").SharedProps.Enabled = False
                    utmVal.Tools("FirstDocument").SharedProps.Enabled = False
                    utmVal.Tools("NextDocument").SharedProps.Enabled = True
                    utmVal.Tools("LastDocument").SharedProps.Enabled = True
                    utmVal.Tools("CopyDocument").SharedProps.Enabled = False
                    utmVal.Tools("CopyPage").SharedProps.Enabled = False
                    utmVal.Tools("Page Move to end").SharedProps.Enabled = False
                    utmVal.Tools("Page Move to beginning").SharedProps.Enabled = False
                    utmVal.Tools("Page Move Up").SharedProps.Enabled = False
                    utmVal.Tools("Page Move Down").SharedProps.Enabled = False
                Else
                    ' Page moves need at least two pages and a writable page structure. Example
                    ' with 3 pages: index 0 allows only Down and Move to end, index 1 allows all
                    ' four, and index 2 allows only Up and Move to beginning.
                    If (CtlDocumentReview1.SelectedDocumentNumPages > 1) Then
                        If CtlDocumentReview1.SelectedPageIndex > 0 AndAlso Not CtlDocumentReview1.IsPageStructureReadOnly Then
                            utmVal.Tools("Page Move to beginning").SharedProps.Enabled = True
                            utmVal.Tools("Page Move Up").SharedProps.Enabled = True
                        Else
                            utmVal.Tools("Page Move to beginning").SharedProps.Enabled = False
                            utmVal.Tools("Page Move Up").SharedProps.Enabled = False
                        End If

                        If ((CtlDocumentReview1.SelectedPageIndex < (CtlDocumentReview1.SelectedDocumentNumPages - 1)) AndAlso
                          Not CtlDocumentReview1.IsPageStructureReadOnly) Then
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

                    ' The global index is compared below with the root folder's total document
                    ' count, so it counts documents across the whole batch. Previous and First are
                    ' on for any document except the very first.
                    If (CtlDocumentReview1.SelectedDocumentGlobalIndex > 0) Then
                        utmVal.Tools("PreviousDocument").SharedProps.Enabled = True
                        utmVal.Tools("FirstDocument").SharedProps.Enabled = True
                    Else
                        utmVal.Tools("PreviousDocument").SharedProps.Enabled = False
                        utmVal.Tools("FirstDocument").SharedProps.Enabled = False
                    End If

                    ' Example: if the root folder reports 5 documents in total, global index 4
                    ' turns Next and Last off and any lower index turns them on. Without a root
                    ' folder, both stay off.
                    If modBatch.MailroomBatch IsNot Nothing AndAlso modBatch.MailroomBatch.XRootFolder IsNot Nothing Then
                        If (CtlDocumentReview1.SelectedDocumentGlobalIndex = modBatch.MailroomBatch.XRootFolder.GetTotalDocumentCount() - 1) Then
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

            '----- CAUTION
            '
            ' For the "Split" and "MergeDocument" tools, we can rely on the value of the
            ' SelectedDocumentNumPages property because we are checking the property 
            ' IsPageStructureReadOnly to be sure that we are allowed to Delete or Move Pages
            ' For the top level tool, the controller do not checks that condition!
            '
            ' PLEASE NOTE:
            ' The ControllerDocumentreview.Splitselected() method, used in the OnSplit() contoller event, 
            ' does not checks that the selected page is the first page
            ' See the comments into the code
            If bBatchIsOpen Then
                ' A one-page document cannot be split. Otherwise Split needs a selected document,
                ' a selected page after the first, restructuring enabled and a writable page
                ' structure. Selecting page 0 keeps it off.
                If CtlDocumentReview1.SelectedDocumentNumPages = 1 Then
                    'Disallow "split" if doc contains a total of 1 page
                    utmVal.Tools("Split").SharedProps.Enabled = False
                Else
                    If CtlDocumentReview1.SelectedDocumentIndex = -1 Then
                        utmVal.Tools("Split").SharedProps.Enabled = False
                    ElseIf CtlDocumentReview1.SelectedPageIndex > 0 Then
                        utmVal.Tools("Split").SharedProps.Enabled = CtlDocumentReview1.IsRestructureEnabled AndAlso Not CtlDocumentReview1.IsPageStructureReadOnly
                    Else
                        utmVal.Tools("Split").SharedProps.Enabled = False
                    End If
                End If
            Else
                utmVal.Tools("Split").SharedProps.Enabled = False
            End If

            '----- CAUTION
            '
            ' For the "MergeDocument" tool, the specifications needs to guarantees that,
            ' except for the 1st document, the merge operation can be perform on any document
            ' so, rely only on the fact that no page can be deleted from the document.
            ' For example, it is allowed to merge documents owning a first or last page that is a forced    
            ' blank page.
            If bBatchIsOpen Then
                ' Using too Try..Catch may not be the best way to do..
                ' (but here I guess that I need a temp Batch cursor ..)
                Try
                    ' Merge needs a document before the selected one, so index 0, and -1 for no
                    ' selection, turn it off. The node before it must also not be read-only. If
                    ' any of these property reads throws, MergeDocument is turned off instead of
                    ' the refresh being aborted.
                    If (CtlDocumentReview1.SelectedDocumentIndex < 1) Then
                        utmVal.Tools("MergeDocument").SharedProps.Enabled = False
                    Else
                        utmVal.Tools("MergeDocument").SharedProps.Enabled = _
                          (CtlDocumentReview1.IsRestructureEnabled AndAlso _
                           Not CtlDocumentReview1.IsPageStructureReadOnly AndAlso _
                          Not CtlDocumentReview1.IsPreviousNodeReadOnly)
                    End If
                Catch ex As Exception
                    utmVal.Tools("MergeDocument").SharedProps.Enabled = False
                End Try
            Else
                utmVal.Tools("MergeDocument").SharedProps.Enabled = False
            End If

            ' Rotation needs a selected document whose page structure is writable. The control's
            ' restructure switch plays no part here, unlike Split and Merge.
            If bBatchIsOpen AndAlso CtlDocumentReview1.IsDocumentSelected AndAlso Not CtlDocumentReview1.IsPageStructureReadOnly Then
                utmVal.Tools("RotateLeft").SharedProps.Enabled = True
                utmVal.Tools("RotateRight").SharedProps.Enabled = True
            Else
                utmVal.Tools("RotateLeft").SharedProps.Enabled = False
                utmVal.Tools("RotateRight").SharedProps.Enabled = False
            End If

            If bBatchIsOpen AndAlso CtlDocumentReview1.IsDocumentSelected AndAlso Not CtlDocumentReview1.IsPageStructureReadOnly Then
                utmVal.Tools("RotateLeft").SharedProps.Enabled = True
                utmVal.Tools("RotateRight").SharedProps.Enabled = True
            Else
                utmVal.Tools("RotateLeft").SharedProps.Enabled = False
                utmVal.Tools("RotateRight").SharedProps.Enabled = False
            End If

            ' Problem navigation compares global indexes. Example: with problems on documents 2
            ' and 7, selecting 2 turns Previous off and Next on, selecting 5 turns both on, and
            ' selecting 7 turns only Previous on. With no problems or no batch, both are off.
            If bBatchIsOpen AndAlso CtlDocumentReview1.NumberOfProblems > 0 Then
                If CtlDocumentReview1.FirstProblemIndex >= CtlDocumentReview1.SelectedDocumentGlobalIndex() Then
                    utmVal.Tools("PreviousProblem").SharedProps.Enabled = False
                Else
                    utmVal.Tools("PreviousProblem").SharedProps.Enabled = True
                End If

                If CtlDocumentReview1.LastProblemIndex <= CtlDocumentReview1.SelectedDocumentGlobalIndex() Then
                    utmVal.Tools("NextProblem").SharedProps.Enabled = False
                Else
                    utmVal.Tools("NextProblem").SharedProps.Enabled = True
                End If
            Else
                utmVal.Tools("PreviousProblem").SharedProps.Enabled = False
                utmVal.Tools("NextProblem").SharedProps.Enabled = False
            End If

            ' Reclassify needs only a selected document. The multi-selection block below turns it
            ' off again.
            If (bBatchIsOpen AndAlso CtlDocumentReview1.IsDocumentSelected()) Then
                utmVal.Tools("Reclassify").SharedProps.Enabled = True
            Else
                utmVal.Tools("Reclassify").SharedProps.Enabled = False
            End If

            ' Confirm depends only on IsSuggestedClass, not on IsDocumentSelected.
            If bBatchIsOpen AndAlso CtlDocumentReview1.IsSuggestedClass Then
                utmVal.Tools("Confirm").SharedProps.Enabled = True
            Else
                utmVal.Tools("Confirm").SharedProps.Enabled = False
            End If

            If (bBatchIsOpen AndAlso CtlDocumentReview1.IsDocumentSelected()) Then
                ' For a single selection, exactly one of Reject and Unreject is on. The
                ' multi-selection block below replaces both with the control's EnableReject and
                ' EnableUnReject.
                If CtlDocumentReview1.IsRejectedDocumentSelected Then
                    utmVal.Tools("Reject").SharedProps.Enabled = False
                    utmVal.Tools("Unreject").SharedProps.Enabled = True
                Else
                    utmVal.Tools("Reject").SharedProps.Enabled = True
                    utmVal.Tools("Unreject").SharedProps.Enabled = False
                End If
            Else
                utmVal.Tools("Reject").SharedProps.Enabled = False
                utmVal.Tools("Unreject").SharedProps.Enabled = False
            End If

            If bBatchIsOpen Then
                If CtlDocumentReview1.IsDocumentSelected Then
                    ' The forced check runs second and overrides the forcable result. A document
                    ' that reports both ends with Clear force valid on and Force valid off, and a
                    ' document that reports neither leaves both off.
                    If CtlDocumentReview1.IsForcableDocumentSelected() Then
                        utmVal.Tools("Force valid").SharedProps.Enabled = True
                        utmVal.Tools("Clear force valid").SharedProps.Enabled = False
                    Else
                        utmVal.Tools("Force valid").SharedProps.Enabled = False
                        utmVal.Tools("Clear force valid").SharedProps.Enabled = False
                    End If

                    If CtlDocumentReview1.IsForcedDocumentSelected() Then
                        utmVal.Tools("Force valid").SharedProps.Enabled = False
                        utmVal.Tools("Clear force valid").SharedProps.Enabled = True
                    End If
                Else
                    ' With no document selected, the folder checks follow the same order, so a
                    ' forced folder overrides a forcable one.
                    If CtlDocumentReview1.IsForcableFolderSelected() Then
                        utmVal.Tools("Force Valid").SharedProps.Enabled = True
                        utmVal.Tools("Clear force valid").SharedProps.Enabled = False
                    Else
                        utmVal.Tools("Force Valid").SharedProps.Enabled = False
                        utmVal.Tools("Clear force valid").SharedProps.Enabled = False
                    End If

                    If CtlDocumentReview1.IsForcedFolderSelected() Then
                        utmVal.Tools("Force Valid").SharedProps.Enabled = False
                        utmVal.Tools("Clear force valid").SharedProps.Enabled = True
                    End If
                End If
            Else
                utmVal.Tools("Force Valid").SharedProps.Enabled = False
                utmVal.Tools("Clear force valid").SharedProps.Enabled = False
            End If


            If bBatchIsOpen Then
                If CtlDocumentReview1.IsDocumentSelected Then
                    ' DeletePage also needs a writable page structure, while DeleteDocument needs
                    ' only the batch's DRAllowDelete. Both can still be turned off by the
                    ' multi-selection block and the single-document-folder block further down.
                    utmVal.Tools("DeletePage").SharedProps.Enabled = (modBatch.MailroomBatch.DRAllowDelete _
                                                                          AndAlso Not CtlDocumentReview1.IsPageStructureReadOnly)
                    utmVal.Tools("DeleteDocument").SharedProps.Enabled = modBatch.MailroomBatch.DRAllowDelete
                Else
                    utmVal.Tools("DeletePage").SharedProps.Enabled = False
                    utmVal.Tools("DeleteDocument").SharedProps.Enabled = False
                End If
            Else
                utmVal.Tools("DeletePage").SharedProps.Enabled = False
                utmVal.Tools("DeleteDocument").SharedProps.Enabled = False
            End If

            ' Expanding and collapsing the tree need only an open batch.
            utmVal.Tools("ExpandAll").SharedProps.Enabled = bBatchIsOpen
            utmVal.Tools("CollapseAll").SharedProps.Enabled = bBatchIsOpen

            If bBatchIsOpen Then
                ' With more than one document selected, setCrudMultiSelectionMenu is called before
                ' the control's EnableDelete, EnableReject, EnableUnReject and EnableConfirm are
                ' read below. Navigation and every single-document operation are switched off
                ' here, overriding the values worked out above.
                If CtlDocumentReview1.SelectedDocumentsCount > 1 Then
                    'M0130 - Patch QA installed - MergeDocumentMultiSelection
                    CtlDocumentReview1.setCrudMultiSelectionMenu()
                    ' Merging a multi-selection uses the same restructure and read-only checks as
                    ' MergeDocument, but not IsPreviousNodeReadOnly.
                    utmVal.Tools("MergeSelectedDocuments").SharedProps.Enabled = CtlDocumentReview1.IsRestructureEnabled _
                                                                                  AndAlso Not CtlDocumentReview1.IsPageStructureReadOnly

                    utmVal.Tools("Reclassify").SharedProps.Enabled = False
                    utmVal.Tools("Force Valid").SharedProps.Enabled = False
                    utmVal.Tools("Clear force valid").SharedProps.Enabled = False
                    utmVal.Tools("DeletePage").SharedProps.Enabled = False
                    utmVal.Tools("MergeDocument").SharedProps.Enabled = False
                    utmVal.Tools("Split").SharedProps.Enabled = False
                    utmVal.Tools("PreviousDocument").SharedProps.Enabled = False
                    utmVal.Tools("FirstDocument").SharedProps.Enabled = False
                    utmVal.Tools("NextDocument").SharedProps.Enabled = False
                    utmVal.Tools("LastDocument").SharedProps.Enabled = False
                    utmVal.Tools("PreviousProblem").SharedProps.Enabled = False
                    utmVal.Tools("NextProblem").SharedProps.Enabled = False

                    utmVal.Tools("DeleteDocument").SharedProps.Enabled = CtlDocumentReview1.EnableDelete
                    utmVal.Tools("Reject").SharedProps.Enabled = CtlDocumentReview1.EnableReject
                    utmVal.Tools("Unreject").SharedProps.Enabled = CtlDocumentReview1.EnableUnReject
                    utmVal.Tools("Confirm").SharedProps.Enabled = CtlDocumentReview1.EnableConfirm

                    ' We're in multi selection mode so disable
                    ' move document operation rely on the controller to allow them
                    utmVal.Tools("MoveToBeginDocument").SharedProps.Enabled = False
                    utmVal.Tools("MoveUpDocument").SharedProps.Enabled = False
                    utmVal.Tools("MoveDownDocument").SharedProps.Enabled = False
                    utmVal.Tools("MoveToEndDocument").SharedProps.Enabled = False


                    ' The DeleteDocument caption is loaded from the resource manager. It switches
                    ' between the plural MenuDeleteDocuments key here and the singular
                    ' MenuDeleteDocument key in the other branches, so every refresh sets it
                    ' again.
                    CType(utmVal.Tools("DeleteDocument").SharedProps, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = CStr(m_oResMgr.GetString("MenuDeleteDocuments"))

                    utmVal.Tools("CopyDocument").SharedProps.Enabled = False
                    utmVal.Tools("PasteDocument").SharedProps.Enabled = False
                    utmVal.Tools("CopyPage").SharedProps.Enabled = False
                    utmVal.Tools("PastePage").SharedProps.Enabled = False

                Else

                    ' setMoveMenuEnabledState is called before the four EnableMove properties are
                    ' read, the same order the multi-selection branch uses with its own setup
                    ' call.
                    CtlDocumentReview1.setMoveMenuEnabledState()

                    utmVal.Tools("MergeSelectedDocuments").SharedProps.Enabled = False

                    ' Enable the document move operations
                    utmVal.Tools("MoveToBeginDocument").SharedProps.Enabled = CtlDocumentReview1.EnableMoveToBeginDocument
                    utmVal.Tools("MoveUpDocument").SharedProps.Enabled = CtlDocumentReview1.EnableMoveUpDocument
                    utmVal.Tools("MoveDownDocument").SharedProps.Enabled = CtlDocumentReview1.EnableMoveDownDocument
                    utmVal.Tools("MoveToEndDocument").SharedProps.Enabled = CtlDocumentReview1.EnableMoveToEndDocument

                    CType(utmVal.Tools("DeleteDocument").SharedProps, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = CStr(m_oResMgr.GetString("MenuDeleteDocument"))

                    ' CopyDocument and CopyPage are set here rather than in the navigation block,
                    ' and CopyPage also needs a writable page structure. PastePage and
                    ' PasteDocument are turned off only when no document is selected; otherwise
                    ' they keep their current state.
                    If CtlDocumentReview1.SelectedDocumentIndex < 0 Then
                        utmVal.Tools("CopyDocument").SharedProps.Enabled = False
                        utmVal.Tools("CopyPage").SharedProps.Enabled = False
                        utmVal.Tools("PastePage").SharedProps.Enabled = False
                        utmVal.Tools("PasteDocument").SharedProps.Enabled = False
                    Else
                        utmVal.Tools("CopyDocument").SharedProps.Enabled = True
                        utmVal.Tools("CopyPage").SharedProps.Enabled = Not CtlDocumentReview1.IsPageStructureReadOnly

                    End If
                End If
            Else
                ' With no batch, MergeSelectedDocuments, the document moves, and copying and
                ' pasting are all off, and the DeleteDocument caption goes back to the singular
                ' form.
                utmVal.Tools("MergeSelectedDocuments").SharedProps.Enabled = False

                ' I'm not sure that the following tool settings are correct ...
                ' but at least they should not crash when calling them to an empty tree !
                utmVal.Tools("MoveToBeginDocument").SharedProps.Enabled = False
                utmVal.Tools("MoveUpDocument").SharedProps.Enabled = False
                utmVal.Tools("MoveDownDocument").SharedProps.Enabled = False
                utmVal.Tools("MoveToEndDocument").SharedProps.Enabled = False

                CType(utmVal.Tools("DeleteDocument").SharedProps, Infragistics.Win.UltraWinToolbars.ToolPropsBase).Caption = CStr(m_oResMgr.GetString("MenuDeleteDocument"))
                utmVal.Tools("CopyDocument").SharedProps.Enabled = False
                utmVal.Tools("CopyPage").SharedProps.Enabled = False
                utmVal.Tools("PastePage").SharedProps.Enabled = False
                utmVal.Tools("PasteDocument").SharedProps.Enabled = False
            End If


            ' All Pages Rejected
            If bBatchIsOpen Then
                ' This block runs after the multi-selection block, so it decides deletion last. A
                ' folder with a single document never offers DeleteDocument, and if that document
                ' has one page, DeletePage is off too, so the folder's last page cannot be removed
                ' with these tools.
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
            ' In inactive mode, every tool handled in the active branch is turned off whatever the
            ' batch or selection. The checked states of ShowAnnotations and InsertAnnotation are
            ' not changed.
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
            utmVal.Tools("PasteDocument").SharedProps.Enabled = False
            utmVal.Tools("CopyPage").SharedProps.Enabled = False
            utmVal.Tools("PastePage").SharedProps.Enabled = False

            ' By the way, no page can be deleted or moved ...
            utmVal.Tools("Page Move to end").SharedProps.Enabled = False
            utmVal.Tools("Page Move to beginning").SharedProps.Enabled = False
            utmVal.Tools("Page Move Up").SharedProps.Enabled = False
            utmVal.Tools("Page Move Down").SharedProps.Enabled = False

        End If

        '
        ' PLEASE, DO NOT REMOVE the following lines
        '
        If bApplyUserSettings Then
            '
            ' VERY VERY IMPORTANT:
            '
            ' For an obscure reason (may relate to the Infragistics Viewer) the following method 
            ' should be called ONLY once, at each batch opening
            ' bad process or side effects can occour into the framework, involving Viewer
            ' and maybe internetExplorer connection
            '
            CtlDocumentReview1.ApplyUserSettings(m_oUserSettings)
        End If

        'Setting the applicabily of the Script menu
        EnableDisableScriptMenu(bActivate)
        ' This runs last, so it sees the final state of every tool set above, in either branch.
        ' EnableDisableScriptMenu, called just before it, receives the same bActivate flag.
        SetDuplicatedToolsStates()

    End Sub

End Class
