/*
 * Handles the events that a document review control receives from its review tree, its tree model,
 * its annotation viewer and the keyboard. Tree commands such as delete, split, merge, move, reject
 * and force are passed to the control's own operations. Drag-and-drop is sent to DropDocument or
 * DropPage, depending on the dragged data format and the drop position. Problem updates come as a
 * pair: docReviewModel_BeforeProblemsUpdated stores _problemBeforeUpdate and
 * docReviewModel_ProblemsUpdated reads it, so the model must raise them in that order. Every
 * annotation handler first copies the viewer's annotations into the selected XDocument and saves
 * it, and then notifies subscribers and the tree model.
 */
using Infragistics.Shared;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinDock;
using Infragistics.Win.UltraWinEditors;
using Galtarix.Annotations;
using Galtarix.Annotations.Components;
using Galtarix.Cascade.Extensions;
using Galtarix.Cascade.Image;
using Galtarix.Cascade.PDFDocument;
using Galtarix.Cascade.XDoc;
using Galtarix.DocumentReview.Classes;
using Galtarix.DocumentReview.Interfaces;
using Galtarix.Mailroom.BatchEditing;
using Galtarix.Mailroom.BatchEditing.DocReview;
using Galtarix.Mailroom.BatchEditing.Templates;
using Galtarix.Memphis;
using Galtarix.Memphis.Annotations;
using Galtarix.Memphis.Extensions;
using Galtarix.Memphis.Forms;
using Galtarix.Shared;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Windows.Input;
using Galtarix.Cascade.Project;

namespace Galtarix.DocumentReview
{
    public partial class ctlDocumentReview : UserControl, IUserSettingsProvider, Classes.IService
    {
        #region Event handler

        private void docReviewTree1_DeleteDocument(object sender, EventArgs e)
        {
            DeleteDocument(false);
        }

        private void docReviewTree1_DeletePage(object sender, EventArgs e)
        {
            DeletePage();
        }

        /// <summary>
        /// Fits the problem label's text by starting at MAX_FONT_SIZE and shrinking one unit per
        /// pass until the word-wrapped text fits both the label's width and height. The loop runs
        /// while the size is still at or above MIN_FONT_SIZE, so text that does not fit at
        /// MIN_FONT_SIZE gets one more step down. For example, with MAX 12, MIN 8 and a text that
        /// first fits at 9, it measures at 12, 11, 10 and 9 and stops at 9.
        /// </summary>
        private void AdjustFontSize()
        {
            // An empty label keeps its current font, since there is nothing to measure.
            if (lblProblem.Text.Length == 0)
            {
                return;
            }
            // Resetting to the largest size first lets the font grow again when the text gets
            // shorter; without it the font could only ever shrink.
            ReplaceProblemFont(new Font(lblProblem.Font.FontFamily, MAX_FONT_SIZE, lblProblem.Font.Style, lblProblem.Font.Unit));
            // Measuring within the label's size with WordBreak gives the wrapped extent, so the
            // height check catches text that wraps onto too many lines.
            Size proposedSize = TextRenderer.MeasureText(lblProblem.Text, lblProblem.Font, lblProblem.Size, TextFormatFlags.WordBreak);
            
            // When the starting size is not above MIN_FONT_SIZE, the text is left at that size
            // even if it does not fit.
            if (lblProblem.Font.Size > MIN_FONT_SIZE)
            {
                while ((proposedSize.Width > lblProblem.Width || proposedSize.Height > lblProblem.Height) && lblProblem.Font.Size >= MIN_FONT_SIZE )
                {
                    // Each step goes through ReplaceProblemFont, so the font from the previous
                    // pass is disposed rather than left behind.
                    ReplaceProblemFont(new Font(lblProblem.Font.FontFamily, (lblProblem.Font.Size - 1), lblProblem.Font.Style, lblProblem.Font.Unit));
                    proposedSize = TextRenderer.MeasureText(lblProblem.Text, lblProblem.Font, lblProblem.Size, TextFormatFlags.WordBreak);
                }
            }
        }

        /// <summary>
        /// Swaps the label's font and disposes the one it replaces, except when that one is
        /// Control.DefaultFont or the parent's font. Those shared instances are still used by other
        /// controls, and disposing them would break their rendering.
        /// </summary>
        private void ReplaceProblemFont(Font font)
        {
            var oldFont = lblProblem.Font;
            lblProblem.Font = font;
            if (!ReferenceEquals(oldFont, Control.DefaultFont) && (lblProblem.Parent == null || !ReferenceEquals(oldFont, lblProblem.Parent.Font)))
            {
                oldFont.Dispose();
            }
        }

        private void docReviewTree_PageSelectionChangedHandler(object sender, EventArgs e)
        {
            DisplayCurrentPage(sender, e);
        }

        /// <summary>
        /// Keeps DocReviewNode.SelectedInstance, notifies subscribers, refreshes the problem text
        /// and class dropdown, and then runs the consistency check once per selected document.
        /// </summary>
        private void docReviewTree_DocumentSelectionChangedHandler(object sender, EventArgs e)
        {
            // A document node becomes the selected instance only when none is set yet, but a batch
            // node always replaces it.
            if ((docReviewTree1.SelectedItem is DocReviewNode) && (DocReviewNode.SelectedInstance == null))
            {
                DocReviewNode.SelectedInstance = docReviewTree1.SelectedItem;
            }
            else if (docReviewTree1.SelectedItem is DocReviewBatchNode)
            {
                DocReviewNode.SelectedInstance = docReviewTree1.SelectedItem;
            }

            if (DocumentSelectionChanged != null)
            {
                DocumentSelectionChanged(sender, e);
            }

            UpdateProblemText(docReviewTree1.SelectedItem);
            // The class dropdown is offered only for a single selection whose document is
            // expanded.
            if (docReviewTree1.IsSelectedDocumentExpanded() && docReviewTree1.SelectedCount == 1)
            {
                docReviewTree1.ShowClassSelectionDropdown(_treeModel.GetClassNameListForDocument(docReviewTree1.SelectedItem));
            }

            // Without a DocumentConsistencyChecked subscriber the loop below would have nothing to
            // raise, so it is skipped.
            if (DocumentConsistencyChecked == null)
            {
                return;
            }

            // Each selected document node is checked at most once. Nodes already flagged
            // ConsistencyChecked are skipped, and the flag the subscriber leaves in the args is
            // stored back on the node.
            foreach (INode node in docReviewTree1.SelectedNodes)
            {
                // Batch nodes and other non-document nodes in a mixed selection take no part in
                // the check.
                if (!(node is DocReviewNode))
                {
                    continue;
                }

                var args = new DocumentConsistencyCheckedEventArgs
                {
                    LastSelectedDocGlobalIndex = (node as DocReviewNode).GlobalIndex,
                    IsDocConsistencyChecked = (node as DocReviewNode).ConsistencyChecked
                };


                if (args.IsDocConsistencyChecked)
                {
                    continue;
                }


                if (DocumentConsistencyChecked != null)
                {
                    DocumentConsistencyChecked(this, args);
                }


                (node as DocReviewNode).ConsistencyChecked = args.IsDocConsistencyChecked;

                // A subscriber asking for a refresh gets the node reloaded and the problems
                // recomputed without saving. The loop ends here because RefreshSelectedDocument
                // narrows the selection to this node.
                if (args.MustRefreshDocument)
                {
                    RefreshSelectedDocument(node as DocReviewNode);
                    _treeModel.UpdateProblems(false);
                    break;
                }

                // Only a document that was rejected and closed stops the loop here; it switches
                // the tree to single selection.
                if (!args.IsRejectedAndClosed)
                {
                    continue;
                }

                docReviewTree1.SelectionType = DocReviewTree.SelectionMode.Single;
                break;
            }

        }

        /// <summary>
        /// Notifies subscribers, then offers the classes the model lists for the selected item.
        /// </summary>
        private void docReviewTree_DocumentExpandedHandler(object sender, EventArgs e)
        {

            if (DocumentExpanded != null)
            {
                DocumentExpanded(sender, e);
            }

            docReviewTree1.ShowClassSelectionDropdown(_treeModel.GetClassNameListForDocument(docReviewTree1.SelectedItem));
        }

        /// <summary>
        /// Collapsing a document closes its class dropdown after subscribers are told.
        /// </summary>
        private void docReviewTree_DocumentCollapsedHandler(object sender, EventArgs e)
        {
            if (DocumentCollapsed != null)
            {
                DocumentCollapsed(sender, e);
            }

            docReviewTree1.HideClassSelectionDropdown();
        }

        /// <summary>
        /// Deselecting a document closes its class dropdown after subscribers are told.
        /// </summary>
        private void docReviewTree_DocumentDeselectedHandler(object sender, EventArgs e)
        {
            if (DocumentDeselected != null)
            {
                DocumentDeselected(sender, e);
            }
            docReviewTree1.HideClassSelectionDropdown();
        }

        private void docReviewTree_ContextMenuChangeClassSelected(object sender, EventArgs args)
        {
            ChangeClass();
        }

        /// <summary>
        /// Applies a class chosen in the tree to the document. While IgnoreClassChanges is set, the
        /// change is cancelled through e.Cancel. A sender that is not a document node, or a class
        /// equal to the current ExtractionClass, is ignored. If _changeClassAction.Execute returns
        /// false, nothing else changes.
        /// </summary>
        private void docReviewTree_DocumentClassChangedHandler(object sender, DocumentClassChangedInternalEventArgs e)
        {
            if (IgnoreClassChanges)
            {
                e.Cancel = true;
                return;
            }

            if (!(sender is DocReviewNode))
            {
                return;
            }

            var docNode = (DocReviewNode)sender;
            if (e.NewClassName == docNode.XDocInfo.ExtractionClass)
            {
                return;
            }

            // The old class and global index are taken before Execute, because Execute changes the
            // document they come from.
            var oldClassName = docNode.DocumentClass;
            var docGlobalIndex = docNode.GlobalIndex;
            if (!_changeClassAction.Execute(docNode.XDocInfo, e.NewClassName, docNode.IsClassSuggested, docNode.IsClassConfident))
            {
                return;
            }
            // The class is read back from XDocInfo rather than taken from e.NewClassName, so the
            // node and the recorded action show what the document actually holds.
            var FeedbackClassname = docNode.XDocInfo.ExtractionClass;

            var action = new DocumentClassChangedAction(docGlobalIndex, FeedbackClassname, oldClassName, IsSuggestedClass);
            // The change is passed to ActionManager with both old and new class names.
            ActionManager.Perform(action);

            docNode.XDocInfo.UnloadDocument();
            docNode.DocumentClass = FeedbackClassname;
            // Problems are saved to the XDoc only in the Default auto-navigation mode; in other
            // modes they are recomputed without saving.
            var saveXdoc = (_treeModel.AutoNavigation == DocReviewTreeModel.AutoNavMode.Default);
            _treeModel.UpdateProblems(saveXdoc);
            // documentClass update class possibilities
            if (docNode.IsSelected && docReviewTree1.IsSelectedDocumentExpanded())
                docReviewTree1.ShowClassSelectionDropdown(_treeModel.GetClassNameListForDocument(docNode));
        }

        /// <summary>
        /// Confirms the class only when a document node raised the event.
        /// </summary>
        private void docReviewTree_DocumentClassConfirmed(object sender, EventArgs e)
        {
            if (!(sender is DocReviewNode))
            {
                return;
            }
            ConfirmDocumentClass();
            return;
        }

        /// <summary>
        /// Like the other document commands below, a sender that is not a document node is ignored.
        /// </summary>
        private void docReviewTree1_SplitBeforeCurrentPage(object sender, EventArgs e)
        {
            if (!(sender is DocReviewNode))
            {
                return;
            }
            SplitBeforeCurrentPageInDocument();
        }

        /// <summary>
        /// Merge and move commands also close the tree's context menu once done; split leaves it as
        /// is.
        /// </summary>
        private void docReviewTree1_MergeToPrevious(object sender, EventArgs e)
        {
            if (!(sender is DocReviewNode))
            {
                return;
            }
            MergeToPreviousDocument();
            docReviewTree1.ContextMenuOpen = false;
        }

        private void docReviewTree1_MergeSelected(object sender, EventArgs e)
        {
            if (!(sender is DocReviewNode))
            {
                return;
            }
            MergeDocuments();
            docReviewTree1.ContextMenuOpen = false;
        }

        private void docReviewTree1_MoveToBegin(object sender, EventArgs e)
        {
            if (!(sender is DocReviewNode))
            {
                return;
            }
            MoveDocumentTo(MoveOptions.MoveFirst);
            docReviewTree1.ContextMenuOpen = false;
        }

        private void docReviewTree1_MoveUp(object sender, EventArgs e)
        {
            if (!(sender is DocReviewNode))
            {
                return;
            }
            MoveDocumentTo(MoveOptions.MoveUp);
            docReviewTree1.ContextMenuOpen = false;
        }

        private void docReviewTree1_MoveDown(object sender, EventArgs e)
        {
            if (!(sender is DocReviewNode))
            {
                return;
            }
            MoveDocumentTo(MoveOptions.MoveDown);

            docReviewTree1.ContextMenuOpen = false;
        }

        private void docReviewTree1_MoveToEnd(object sender, EventArgs e)
        {
            if (!(sender is DocReviewNode))
            {
                return;
            }
            MoveDocumentTo(MoveOptions.MoveLast);
            docReviewTree1.ContextMenuOpen = false;
        }

        /// <summary>
        /// Page moves act on the tree's selected document and page, so the sender is not checked.
        /// </summary>
        private void docReviewTree1_MovePageToBegin(object sender, EventArgs e)
        {
            MoveSelectedPageOnSelectedDocumentToStart();
        }

        private void docReviewTree1_MovePageLeft(object sender, EventArgs e)
        {
            MoveSelectedPageOnSelectedDocumentLeft();
        }

        private void docReviewTree1_MovePageRight(object sender, EventArgs e)
        {
            MoveSelectedPageOnSelectedDocumentRight();
        }

        private void docReviewTree1_MovePageToEnd(object sender, EventArgs e)
        {
            MoveSelectedPageOnSelectedDocumentToTheEnd();
        }

        private void docReviewTree_RejectDocument(object sender, EventArgs e)
        {
            RejectSelectedDocument();
        }

        /// <summary>
        /// Force and unforce act on the node that raised the event. Documents expect a
        /// DocReviewNode and folders a DocReviewBatchNode; any other sender is ignored.
        /// </summary>
        private void docReviewTree_ForceDocument(object sender, EventArgs e)
        {
            DocReviewNode node = sender as DocReviewNode;
            if (node == null)
            {
                return;
            }
            ForceDocument(node);
        }

        private void docReviewTree_UnForceDocument(object sender, EventArgs e)
        {
            DocReviewNode node = sender as DocReviewNode;
            if (node == null)
            {
                return;
            }
            UnForceDocument(node);
        }

        private void docReviewTree_ForceFolder(object sender, EventArgs e)
        {
            DocReviewBatchNode batch = sender as DocReviewBatchNode;
            if (batch == null)
            {
                return;
            }
            ForceFolder(batch);
        }

        private void docReviewTree_UnForceFolder(object sender, EventArgs e)
        {
            DocReviewBatchNode batch = sender as DocReviewBatchNode;
            if (batch == null)
            {
                return;
            }
            UnForceFolder(batch);
        }

        /// <summary>
        /// Renumbers every image's PageIndex to its current position in node.ImageList and then
        /// returns the image's index. The result therefore follows the list order after earlier
        /// moves, and all images in the node are updated as a side effect.
        /// </summary>
        public static int IndexOfPageInDocument(DocReviewNode node, DocReviewImage image)
        {
            for (int index = 0; index < node.ImageList.Items.Count; ++index)
            {
                (node.ImageList.Items[index] as DocReviewImage).PageIndex = index;
            }
            return image.PageIndex;
        }

        /// <summary>
        /// Moves one dragged page to a page position in the same or another document through
        /// _movePageAction, and updates the tree only when that succeeds.
        /// </summary>
        private void DropPage(DataDropTreeEventArgs e)
        {
            object data = e.dragData.GetData(typeof(DocReviewImage));
            // The source index is recomputed from the list order rather than trusted from the
            // dragged image.
            int sourcePageIndex = IndexOfPageInDocument(e.dragSource, data as DocReviewImage);
            int targetPageIndex = e.targetPageIndex;
            CscXDocInfo sourceXDocInfo = e.dragSource.XDocInfo;
            CscXDocInfo targetXDocInfo = e.dragTarget.XDocInfo;

            // Moving the only page of a document removes that document, so the user must confirm.
            // Answering No sets e.Cancel and nothing moves.
            if (sourceXDocInfo.PageCount < 2)
            {
                // Ask user for confirmation if only one page is available
                // since this will lead to deletion of the docuement
                DialogResult result = MessageBox.Show(Properties.Resources.MSG_DeleteOnlyPage, _msgBoxTitle, MessageBoxButtons.YesNo);
                if (result == DialogResult.No)
                {
                    e.Cancel = true;
                    return;
                }
            }

            // When the page leaves its own document, both documents and the source's selected page
            // are passed to DRClipboard. The source's folder position is passed in both cases.
            if (!Equals(e.dragSource, e.dragTarget))
            {
                DRClipboard.UpdateClipboard(e.dragSource, false);
                DRClipboard.UpdateClipboard(e.dragTarget, false);
                DRClipboard.UpdateClipboard(e.dragSource, e.dragSource.SelectedPageIndex);
            }
            DRClipboard.UpdateClipboard(sourceXDocInfo.ParentFolder, sourceXDocInfo.IndexInFolder);

            // Within one document, a page moved forward gets its target raised by one before
            // _movePageAction is called. For example, source 1 with target 3 is passed as 4.
            if ((sourceXDocInfo.GlobalIndex == targetXDocInfo.GlobalIndex) && (targetPageIndex > sourcePageIndex))
            {
                ++targetPageIndex;
            }
            // The move runs inside WaitOperation. PageMovedAction is recorded and the tree changed
            // only after Execute returns true.
            WaitOperation(() =>
            {

                if (_movePageAction.Execute(sourceXDocInfo, sourcePageIndex, targetXDocInfo, targetPageIndex))
                {
                    var action = new PageMovedAction();
                    ActionManager.Perform(action);
                    // The tree model receives the unadjusted e.targetPageIndex, not the raised
                    // value passed to _movePageAction.
                    _treeModel.MovePages(e.dragSource, e.dragTarget, e.dragData, e.targetPageIndex);
                }
            }
            );
         

        }

        /// <summary>
        /// Acts only when exactly one document node is selected; the page moves within that same
        /// node.
        /// </summary>
        public void MovePageOnSelectedDocument(int fromIndex, int toIndex)
        {
            if (SelectedDocumentsCount != 1 || !(docReviewTree1.SelectedItem is DocReviewNode))
            {
                return;
            }
            var node = (DocReviewNode)docReviewTree1.SelectedItem;
            MovePage(node, node, fromIndex, toIndex);
        }

        /// <summary>
        /// Moves the selected page one place toward the start; page 0 stays where it is.
        /// </summary>
        public void MoveSelectedPageOnSelectedDocumentLeft()
        {
            if (SelectedDocumentsCount != 1 || !(docReviewTree1.SelectedItem is DocReviewNode))
            {
                return;
            }
            var node = (DocReviewNode)docReviewTree1.SelectedItem;
            int selectedPage = node.SelectedPageIndex;
            if (selectedPage > 0)
            {
                MovePageOnSelectedDocument(selectedPage, selectedPage - 1);
            }
        }

        /// <summary>
        /// Moves the selected page one place toward the end; the last page stays. For example, with
        /// 5 pages, selected page 4 does not move.
        /// </summary>
        public void MoveSelectedPageOnSelectedDocumentRight()
        {
            if (SelectedDocumentsCount != 1 || !(docReviewTree1.SelectedItem is DocReviewNode))
            {
                return;
            }
            var node = (DocReviewNode)docReviewTree1.SelectedItem;
            int selectedPage = node.SelectedPageIndex;
            if (selectedPage < (node.ImageList.Items.Count - 1))
            {
                MovePageOnSelectedDocument(selectedPage, selectedPage + 1);
            }
        }

        /// <summary>
        /// Moves the selected page to index 0, unless it is already there.
        /// </summary>
        public void MoveSelectedPageOnSelectedDocumentToStart()
        {
            if (SelectedDocumentsCount != 1 || !(docReviewTree1.SelectedItem is DocReviewNode))
            {
                return;
            }
            var node = (DocReviewNode)docReviewTree1.SelectedItem;
            int selectedPage = node.SelectedPageIndex;
            if (selectedPage > 0)
            {
                MovePageOnSelectedDocument(selectedPage, 0);
            }
        }

        /// <summary>
        /// Moves the selected page to the last index. For example, with 5 pages, selected page 2
        /// goes to 4.
        /// </summary>
        public void MoveSelectedPageOnSelectedDocumentToTheEnd()
        {
            if (SelectedDocumentsCount != 1 || !(docReviewTree1.SelectedItem is DocReviewNode))
            {
                return;
            }
            var node = (DocReviewNode)docReviewTree1.SelectedItem;
            int selectedPage = node.SelectedPageIndex;
            if (selectedPage < (node.ImageList.Items.Count - 1))
            {
                MovePageOnSelectedDocument(selectedPage, node.ImageList.Items.Count - 1);
            }
        }

        /// <summary>
        /// Turns a document drop into a move between folder positions. The target position counts
        /// positions as they are once the source is taken out of its place.
        /// </summary>
        private void DropDocument(DataDropTreeEventArgs e)
        {
            docReviewTree1.Focus();
            DocReviewNode dragSource = e.dragData.GetData(typeof(DocReviewNode)) as DocReviewNode;
            // Data without a document node, or a document dropped on itself, clears the
            // cancel-mouse-down flag and moves nothing.
            if (dragSource == null)
            {
                DocReviewTree.SetCancelMouseDown(false);
                return;
            }
            DocReviewNode dragTarget = e.dragTarget;
            if (dragSource.Equals(dragTarget))
            {
                DocReviewTree.SetCancelMouseDown(false);
                return;
            }
            bool isLastNode = false;
            // Dropping after a node is turned into dropping before the next one. After the last
            // node, there is no next node, so dragTarget becomes null and isLastNode is set.
            if (!e.dropDocumentBefore)
            {
                if (_treeModel.Nodes.IndexOf(dragTarget) != (_treeModel.Nodes.Count - 1))
                {
                    dragTarget = _treeModel.Nodes[_treeModel.Nodes.IndexOf(dragTarget) + 1] as DocReviewNode;
                }
                else
                {
                    dragTarget = null;
                    isLastNode = true;
                }
            }
            int sourceIndex = dragSource.XDocInfo.IndexInFolder;
            int targetIndex = dragTarget == null ? ((DocReviewNode)_treeModel.Nodes[_treeModel.Nodes.Count - 1]).XDocInfo.IndexInFolder : dragTarget.XDocInfo.IndexInFolder;
            // Moving downward lowers the target by one, except for the end-of-list case. For
            // example, source 1 dropped before the node at 4 gets target 3, while a drop after a
            // last node at 6 keeps 6.
            if ((targetIndex > sourceIndex) && !isLastNode)
            {
                --targetIndex;
            }
            // An unchanged position means no move, so the flag is reset and the method returns.
            if (sourceIndex == targetIndex)
            {
                DocReviewTree.SetCancelMouseDown(false);
                return;
            }
            CscXDocInfo sourceInfo = dragSource.XDocInfo.ParentFolder.DocInfos.get_ItemByIndex(sourceIndex);
            CscXDocInfo targetInfo = dragTarget == null ? _treeModel.NodeFromGlobalIndex(docReviewTree1.Count - 2).XDocInfo
                                                         : dragTarget.XDocInfo.ParentFolder.DocInfos.get_ItemByIndex(targetIndex);

            // The page-drag flag is cleared before the move starts.
            DocReviewTree.pageStartDragMoving = false;
            MoveDocument(sourceInfo, targetInfo);
        }

        /// <summary>
        /// Chooses the drop routine by data format. Dragged documents go to DropDocument, and
        /// dragged pages go to DropPage. Invoke runs the routine on the control's thread and waits
        /// for it. Data in any other format is ignored.
        /// </summary>
        private void docReviewTree_DataDrop(object sender, DataDropTreeEventArgs e)
        {
            if (new List<string>(e.dragData.GetFormats(false)).Contains(typeof(DocReviewNode).ToString()))
            {
                var method = new DataDropMethod(DropDocument);
                Invoke(method, new object[] { e });
            }
            else if (new List<string>(e.dragData.GetFormats(false)).Contains(typeof(DocReviewImage).ToString()))
            {
                // A page dropped with no target page index is rewrapped as its source document
                // node. The whole source document is then moved through DropDocument.
                if (e.targetPageIndex == -1)
                {
                    e.dragData = new System.Windows.DataObject(e.dragSource);

                    var method = new DataDropMethod(DropDocument);
                    Invoke(method, new object[] { e });
                }
                else
                {
                    var method = new DataDropMethod(DropPage);
                    Invoke(method, new object[] { e });
                }
            }
        }

        private void docReviewTree_UnRejectDocument(object sender, EventArgs e)
        {
            UnRejectSelectedDocument();
        }

        /// <summary>
        /// Records whether the selection showed a problem before the update. For a single selection
        /// this is the item's IsProblem; for several, it is true if any selected document node has
        /// a problem; with no selection it stays false.
        /// </summary>
        private void docReviewModel_BeforeProblemsUpdated(object sender, EventArgs e)
        {
            _problemBeforeUpdate = false;
            if (docReviewTree1.SelectedCount == 1)
            {
                _problemBeforeUpdate = docReviewTree1.SelectedItem.IsProblem;
            }
            else if (docReviewTree1.SelectedCount > 1)
            {
                foreach (INode node in docReviewTree1.SelectedNodes)
                {
                    if (node is DocReviewNode && node.IsProblem)
                    {
                        _problemBeforeUpdate = true;
                    }
                }
            }
        }

        /// <summary>
        /// Refreshes the problem text and every node's tooltip, and raises ProblemChanged except
        /// while _loading is set.
        /// </summary>
        private void docReviewModel_ProblemsUpdated(object sender, ProblemsUpdatedEventArgs e)
        {
            UpdateProblemText(docReviewTree1.SelectedItem);
            foreach (INode node in _treeModel.Nodes)
            {
                UpdateProblemToolTip(node);
            }

            if ((ProblemChanged != null) && !_loading)
            {
                ProblemChanged(this, e);
            }

            // Jumps to the next problem only when the update allows auto-navigation, the selection
            // had a problem before, it has none now and SupressAutoNavigation is off. In short, it
            // jumps once the user has just resolved the current problem.
            if (e.AutoNavigate &&
                _problemBeforeUpdate &&
                !SupressAutoNavigation &&
                docReviewTree1.SelectedItem != null && !docReviewTree1.SelectedItem.IsProblem)
            {
                GotoDocument(GotoOptions.GoToNextProblem);
            }
        }

        /// <summary>
        /// Forwards the tree model's XFolder to BatchConsistencyChecked subscribers.
        /// </summary>
        private void docReviewModel_UpdateConsistencyRules(object sender, EventArgs e)
        {
            if (BatchConsistencyChecked != null)
            {
                var args = new SaveXFolderEventArgs {XFolder = _treeModel.XFolder};
                BatchConsistencyChecked(this, args);
            }
        }

        /// <summary>
        /// Reloads a node's pages and document and selects it alone, expanded, with its image
        /// shown. It is used after a consistency check or a custom menu script asks for a refresh.
        /// </summary>
        private void RefreshSelectedDocument(DocReviewNode node)
        {
            // The document info is looked up by the node's global index.
            var xDocInfo = XFolder.GetDocInfoByGlobalIndex(node.GlobalIndex);
            DocReviewTreeModel.RefreshPages(node);
            _treeModel.RefreshDoc(xDocInfo, node);
            docReviewTree1.SelectionType = DocReviewTree.SelectionMode.Single;
            docReviewTree1.SelectedItem = node;
            if (!node.IsExpanded)
            {
                node.Expand();
            }
            node.SelectNodeAndImage(true);
        }

        private void lblProblem_AdjustFont(object sender, EventArgs e)
        {
            AdjustFontSize();
        }
        #endregion

        /// <summary>
        /// Passes the key to the tree handler unless it is already taken. Keys are dropped when
        /// there is no tree, no key code, or the annotation provider handles them. Tab and keys
        /// typed while the class dropdown has focus are also dropped.
        /// </summary>
        private void ctlDocViewer_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
            if (docReviewTree1 == null)
            {
                return;
            }

            if (e.KeyCode == Keys.None)
            {
                return;
            }
            if (annotationProvider1.IsKeyHandled(e.KeyCode, e.Alt, e.Control, e.Shift))
            {
                return;
            }

            if (e.KeyCode == Keys.Tab)
            {
                return;
            }

            var node = docReviewTree1.SelectedItem as DocReviewNode;
            if (node != null && node.DocumentClassSelectionComboBox.IsChangeClassDropDownFocused)
            {
                return;
            }
            // The WinForms key code is converted to a WPF Key through KeyInterop, since the tree
            // handler takes WPF keys.
            HandleDocReviewTreeKeyPressed(docReviewTree1, KeyInterop.KeyFromVirtualKey((int)e.KeyCode));
        }

        /// <summary>
        /// The model's before-dropdown result is negated, so true from that event disables the menu
        /// item.
        /// </summary>
        public bool IsCustomMenuEnabled(string cmKey)
        {
            return !_treeModel.RaiseEventBeforeCustomMenuDropDown(cmKey, XFolder, SelectedDocumentIndex, SelectedPageIndex);
        }

        /// <summary>
        /// Runs the project script's handler of a custom menu item on the selected document and page; the selected
        /// document is shown again when the script asks for it.
        /// </summary>
        public void CustomMenuClick(string cmKey)
        {
            // Starts false; the script's handler may set it through the ref argument.
            var mustRefreshUi = false;
            _treeModel.RaiseEventCustomMenuClicked(cmKey, XFolder, SelectedDocumentIndex, SelectedPageIndex, IsDocumentSelected(), ref mustRefreshUi);
            // A refresh only applies when the selection is a single document node.
            var node = docReviewTree1.SelectedItem as DocReviewNode;
            if (mustRefreshUi && node != null)
            {
                RefreshSelectedDocument(node);
            }
        }

        #region Annotations

        /// <summary>
        /// Saves the reclassified document first, then the root folder that holds it.
        /// </summary>
        void XFolderOnDocumentClassChanged(int nGlobalDocumentIndex)
        {
            CscXDocInfo docInfo = XFolder.GetDocInfoByGlobalIndex(nGlobalDocumentIndex);
            OnSaveXDocument(docInfo);
            OnSaveRootXFolder(XFolder);
        }

        /// <summary>
        /// Saves the new annotation, notifies subscribers, raises the model's annotation-created
        /// event with the annotation index, and then loads the XDocument back into the viewer so
        /// any change made by that event is shown.
        /// </summary>
        private void annotationProvider1_AnnotationAdded(object sender, Galtarix.Annotations.Events.AnnotationEventArgs e)
        {
            SyncSelectedXdoc();

            if (AfterAnnotationAdded != null)
                AfterAnnotationAdded(sender, new EventArgs());

            DocReviewNode selectedDocNode = docReviewTree1.SelectedItem as DocReviewNode;
            if (selectedDocNode == null)
                return;

            _treeModel.RaiseEventAnnotationCreated(XFolder, selectedDocNode.XDocInfo.XDocument, e.AnnIndex);
            annotationProvider1.SyncXDocToViewer(selectedDocNode.XDocInfo.XDocument, selectedDocNode.SelectedPageIndex, false);
        }

        private void annotationProvider1_AnnotationClosed(object sender, Galtarix.Annotations.Events.AnnotationEventArgs e)
        {
            SyncSelectedXdoc();
        }

        /// <summary>
        /// Copies the viewer's annotations into the selected document's XDocument and saves it
        /// through HighAvailability.TryFileOperation. Nothing is saved without a selected document
        /// node or when no page is selected (index below 0).
        /// </summary>
        private void SyncSelectedXdoc()
        {


            DocReviewNode selectedDocNode = docReviewTree1.SelectedItem as DocReviewNode;
            if (selectedDocNode == null)
            {
                return;
            }

            if (selectedDocNode.SelectedPageIndex < 0)
            {
                return;
            }

            annotationProvider1.SyncViewerToXDoc(false);
            HighAvailability.TryFileOperation(() => selectedDocNode.XDocInfo.XDocument.Save());

        }

        private void annotationProvider1_AnnotationSaved(object sender, Galtarix.Annotations.Events.AnnotationEventArgs e)
        {
            SyncSelectedXdoc();
            // A new annotation that is finished by saving while still inserting also counts as
            // added for AfterAnnotationAdded subscribers.
            if (annotationProvider1.IsInserting && AfterAnnotationAdded != null)
            {
                AfterAnnotationAdded(sender, new EventArgs());
            }

            DocReviewNode selectedDocNode = docReviewTree1.SelectedItem as DocReviewNode;
            if (selectedDocNode == null)
                return;

            _treeModel.RaiseEventAnnotationSaved(XFolder, selectedDocNode.XDocInfo.XDocument, e.AnnIndex);
            annotationProvider1.SyncXDocToViewer(selectedDocNode.XDocInfo.XDocument, selectedDocNode.SelectedPageIndex, false);
        }

        private void annotationProvider1_AnnotationDeleted(object sender, Galtarix.Annotations.Events.AnnotationEventArgs e)
        {
            SyncSelectedXdoc();
        }

        private void annotationProvider1_AnnotationMoved(object sender, Galtarix.Annotations.Events.AnnotationEventArgs e)
        {
            SyncSelectedXdoc();
        }
        #endregion

        #region IUserSettingsProvider Members

        public UserSettings GetUserSettings()
        {
            return _userSettings;
        }

        #endregion

        #region IService Members

        public string FriendlyName
        {
            // A fixed name, the same for every instance of the control.
            get { return "ctlDocumentReviewControl"; }
        }

        #endregion

        #region Component Designer generated code

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Events are unhooked only when disposing and the designer components exist, in the
            // same step that disposes those components.
            if (disposing && (components != null))
            {
                components.Dispose();
                UnhookEvents();
            }
            base.Dispose(disposing);
        }
        #endregion
    }
}
