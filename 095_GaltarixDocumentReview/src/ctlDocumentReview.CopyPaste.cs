/*
 * Copy, paste and page edits for the review tree all pass through this partial class, which
 * couples the tree control, the tree model and the shared DRClipboard. Copy methods clear every
 * document node's cut and copied flags, then record one source node in DRClipboard. Paste reads
 * that clipboard back, checks that the source document still exists and sends the work to
 * PasteDocument or PastePage. The Can* predicates gate rotate and copy-to-new-document commands on
 * folder state, selection and read-only page structure. Page and document changes run their action
 * object first and touch the model only when the action reports success; the Detach* methods
 * unsubscribe this control from those action objects.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.Windows.Forms.Integration;
using Infragistics.Win.UltraWinDock;
using Galtarix.DocumentReview.Annotations;
using Galtarix.DocumentReview.Annotations.Plugins;
using Galtarix.DocumentReview.Classes;
using Galtarix.DocumentReview.Interfaces;
using Galtarix.DocumentReview.Properties;
using Galtarix.Mailroom.BatchEditing.DocReview;
using Galtarix.Mailroom.BatchEditing.Templates;
using DialogResult = System.Windows.Forms.DialogResult;
using MemphisLib = Galtarix.Mailroom.BatchEditing;
using Galtarix.Mailroom.BatchEditing;
using Galtarix.Cascade.XDoc;
using Galtarix.Cascade.PDFDocument;
using Galtarix.Mailroom.BatchEditing.DataTransport.DocReview;
using Galtarix.Mailroom.BatchEditing.OverrideDocumentType;
using Galtarix.Cascade.Project.EventProcess;
using Application = System.Windows.Forms.Application;
using Infragistics.Win.UltraWinEditors;
using MessageBox = System.Windows.Forms.MessageBox;
using Galtarix.Cascade.Annotations;

namespace Galtarix.DocumentReview
{
	public partial class ctlDocumentReview : System.Windows.Forms.UserControl, Galtarix.DocumentReview.Interfaces.IUserSettingsProvider, Galtarix.DocumentReview.Classes.IService
	{
        /// <summary>
        /// The null check lets this run when the split action was never created; removing a
        /// delegate that is not subscribed changes nothing in C#, so calling it twice does no harm
        /// either.
        /// </summary>
        private void DetachSplitDocumentEventHandlers()
        {
            if (_splitDocumentAction == null)
                return;
            _splitDocumentAction.BeforeSplitDocument -= OnBeforeSplitDocument;
            _splitDocumentAction.AfterSplitDocument -= OnAfterSplitDocument;
            // OnSaveRootXFolder is shared by most of the actions detached here, so each Detach
            // method removes only its own action's subscription to it.
            _splitDocumentAction.SaveRootXFolder -= OnSaveRootXFolder;
            _splitDocumentAction.SaveXDocument -= OnSaveXDocument;
        }

        /// <summary>
        /// Copying a document can create, rename and delete XDocuments, so this action has the
        /// widest set of handlers to remove.
        /// </summary>
        private void DetachCopyDocumentEventHandlers()
        {
            if (_copyDocumentAction == null)
                return;
            _copyDocumentAction.BeforeCopyDocument -= OnBeforeCopyDocument;
            _copyDocumentAction.AfterCopyDocument -= OnAfterCopyDocument;
            _copyDocumentAction.CreatingNewXDocument -= OnCreatingNewXDocument;
            _copyDocumentAction.DeleteXDocument -= OnDeleteXDocument;
            _copyDocumentAction.RenameXDocument -= OnRenameXDocument;
            _copyDocumentAction.SaveRootXFolder -= OnSaveRootXFolder;
            _copyDocumentAction.SaveXDocument -= OnSaveXDocument;
        }

        private void DetachDeleteDocumentEventHandlers()
        {
            if (_deleteDocumentAction == null)
                return;
            _deleteDocumentAction.BeforeDeleteDocument -= OnBeforeDeleteDocument;
            _deleteDocumentAction.AfterDeleteDocument -= OnAfterDeleteDocument;
            _deleteDocumentAction.DeleteXDocument -= OnDeleteXDocument;
            _deleteDocumentAction.SaveRootXFolder -= OnSaveRootXFolder;
        }
 
        private void DetachMoveDocumentEventHandlers()
        {
            if (_moveDocumentAction == null)
                return;
            _moveDocumentAction.BeforeMoveDocument -= OnBeforeMoveDocument;
            _moveDocumentAction.AfterMoveDocument -= OnAfterMoveDocument;
            _moveDocumentAction.SaveRootXFolder -= OnSaveRootXFolder;
        }

        private void DetachMergeDocumentsEventHandlers()
        {
            if (_mergeDocumentsAction == null)
                return;
            _mergeDocumentsAction.BeforeMergeDocuments -= OnBeforeMergeDocument;
            _mergeDocumentsAction.AfterMergeDocuments -= OnAfterMergeDocument;
            _mergeDocumentsAction.DeleteXDocument -= OnDeleteXDocument;
            _mergeDocumentsAction.SaveXDocument -= OnSaveXDocument;
            _mergeDocumentsAction.SaveRootXFolder -= OnSaveRootXFolder;
        }

        private void DetachCopyPageEventHandlers()
        {
            if (_copyPageAction == null)
                return;
            _copyPageAction.BeforeCopyPage -= OnBeforeCopyPage;
            _copyPageAction.AfterCopyPage -= OnAfterCopyPage;
            _copyPageAction.DeleteXDocument -= OnDeleteXDocument;
            _copyPageAction.RenameXDocument -= OnRenameXDocument;
            _copyPageAction.SaveRootXFolder -= OnSaveRootXFolder;
            _copyPageAction.SaveXDocument -= OnSaveXDocument;
        }

        private void DetachDeletePageEventHandlers()
        {
            if (_deletePageAction == null)
                return;
            _deletePageAction.BeforeDeletePage -= OnBeforeDeletePage;
            _deletePageAction.AfterDeletePage -= OnAfterDeletePage;
            _deletePageAction.DeleteXDocument -= OnDeleteXDocument;
            _deletePageAction.RenameXDocument -= OnRenameXDocument;
            _deletePageAction.SaveRootXFolder -= OnSaveRootXFolder;
            _deletePageAction.SaveXDocument -= OnSaveXDocument;
        }

        private void DetachMovePageEventHandlers()
        {
            if (_movePageAction == null)
                return;
            _movePageAction.BeforeMovePage -= OnBeforeMovePage;
            _movePageAction.AfterMovePage -= OnAfterMovePage;
            _movePageAction.DeleteXDocument -= OnDeleteXDocument;
            _movePageAction.RenameXDocument -= OnRenameXDocument;
            _movePageAction.SaveRootXFolder -= OnSaveRootXFolder;
            _movePageAction.SaveXDocument -= OnSaveXDocument;
        }

        private void DetachCopyPageToNewDocumentEventHandlers()
        {
            if (_copyPageToNewDocumentAction == null)
                return;
            _copyPageToNewDocumentAction.BeforeCopyPageToNewDocument -= OnBeforeCopyPageToNewDocument;
            _copyPageToNewDocumentAction.AfterCopyPageToNewDocument -= OnAfterCopyPageToNewDocument;
            _copyPageToNewDocumentAction.CreatingNewXDocument -= OnCreatingNewXDocument;
            _copyPageToNewDocumentAction.SaveRootXFolder -= OnSaveRootXFolder;
            _copyPageToNewDocumentAction.SaveXDocument -= OnSaveXDocument;
        }

        /// <summary>
        /// Rotation only needs the XDocument saved, so only three handlers were attached and need
        /// removing.
        /// </summary>
        private void DetachRotatePageEventHandlers()
        {
            if (_rotatePageAction == null)
                return;
            _rotatePageAction.BeforeRotatePage -= OnBeforeRotatePage;
            _rotatePageAction.AfterRotatePage -= OnAfterRotatePage;
            _rotatePageAction.SaveXDocument -= OnSaveXDocument;
        }

        #region Rotate Batch

        /// <summary>
        /// Returns false with no folder or an empty model. Otherwise it passes the top-level
        /// DocReviewNodes of the tree control to the model and allows rotation only when their page
        /// structure is not read-only.
        /// </summary>
        public bool CanRotateBatch()
        {
            if (_treeModel.XFolder == null)
                return false;
            if (_treeModel.Nodes.Count == 0)
                return false;

            var docReviewNodes = docReviewTree1.Nodes.OfType<DocReviewNode>().ToList();
            return !_treeModel.IsPageStructureReadOnly(docReviewNodes);
        }

        #endregion Rotate Batch

        #region Rotate Page

        /// <summary>
        /// Only a single selected document node qualifies: a multi-selection returns false even
        /// when every selected item is a document.
        /// </summary>
        public bool CanRotatePage()
        {
            if (_treeModel.XFolder == null)
                return false;
            if (docReviewTree1.SelectedNodes.Count > 1)
                return false;
            var selectedNode = docReviewTree1.SelectedItem as DocReviewNode;
            if (selectedNode == null)
                return false;

            var selectedNodes = new List<DocReviewNode>{ selectedNode};
            return !_treeModel.IsPageStructureReadOnly(selectedNodes);
        }

		#endregion Rotate Page

        #region RotateDocument

        /// <summary>
        /// Unlike CanRotatePage, any number of selected document nodes is accepted; a selection
        /// holding only non-document nodes filters down to an empty list and returns false.
        /// </summary>
        public bool CanRotateDocument()
        {
            if (_treeModel.XFolder == null)
                return false;

            var selectedNodes = GetSelectedNodes().OfType<DocReviewNode>().ToList();

            if (selectedNodes.Count == 0)
                return false;

            return !_treeModel.IsPageStructureReadOnly(selectedNodes);
        }

        #endregion RotateDocument

        #region Copy Page To New Document

        /// <summary>
        /// Uses the same single-document test as CanRotatePage, so both commands are enabled under
        /// identical conditions.
        /// </summary>
        public bool CanCopyPageToNewDocument()
        {
            if (_treeModel.XFolder == null)
                return false;
            if (docReviewTree1.SelectedNodes.Count > 1)
                return false;
            var selectedNode = docReviewTree1.SelectedItem as DocReviewNode;
            if (selectedNode == null)
                return false;

            var selectedNodes = new List<DocReviewNode>{ selectedNode};
            return !_treeModel.IsPageStructureReadOnly(selectedNodes);
        }

        #endregion Copy Page To New Document

        /// <summary>
        /// Only a selected document node opens the class drop-down; its entries come from the model
        /// for that item, and focus is then moved into the drop-down.
        /// </summary>
        public void ChangeClass()
        {
            if (!(docReviewTree1.SelectedItem is DocReviewNode selectedNode))
                return;
            docReviewTree1.ShowClassSelectionDropdown(_treeModel.GetClassNameListForDocument(docReviewTree1.SelectedItem));
            docReviewTree1.FocusClassSelectionDropDown();
        }

        /// <summary>
        /// Deletes the selected page
        /// </summary>
        public void DeletePage()
        {
            if (!(docReviewTree1.SelectedItem is DocReviewNode selectedNode))
                return;

            //if it is the only page in the document
            if (selectedNode.ImageList.Items.Count == 1)
            {
                // With a one-page document, a model count of two nodes makes the delete refuse
                // with a message; otherwise, if the user agrees, the whole document is deleted in
                // place of its only page.
                if (_treeModel.NodeCount == 2)
                    MessageBox.Show(Resources.CannotDeleteLastPageOfLastDocument, _msgBoxTitle);
                else if (MessageBox.Show(Resources.DeletingLastPageOfDocument, _msgBoxTitle, MessageBoxButtons.YesNo) == DialogResult.Yes)
                    DeleteDocument(true);//delete document instead
            }
            //show confirmation dialogue and delete last selected image on yes, on no return
            else if (MessageBox.Show(Resources.DeletePageOkCancel, _msgBoxTitle, MessageBoxButtons.YesNo) != DialogResult.No)
            {
                //use default value if SelectedPageIndex is unchanged(as in case of delete through keyboard)
                if (selectedNode.SelectedPageIndex == -1)
                    selectedNode.SelectedPageIndex = 0;

                // The index is read before the lambda runs, so the later removal uses the page
                // chosen here. For example, a keyboard delete leaves SelectedPageIndex at -1,
                // which the lines above turn into page 0.
                int nPageIndexToDelete = selectedNode.SelectedPageIndex;

                //update the contents of the clipboard
                DRClipboard.UpdateClipboard(selectedNode, true);

                // The delete action runs on the stored document first; the undo entry, the page
                // removal, the model update and the reselect happen only when Execute returns
                // true, so a failed action leaves the tree unchanged.
                WaitOperation(() =>
                {
                    //execute page deletion action
                    if (_deletePageAction.Execute(selectedNode.XDocInfo, nPageIndexToDelete))
                    {
                        //add to undo list
                        PageDeletedAction action = new PageDeletedAction();
                        ActionManager.Perform(action);

                        //delete page from model and OCX
                        selectedNode.RemovePages(nPageIndexToDelete);

                        // The pages are removed from the node before the model is told about the
                        // deletion, so the model sees the reduced page list.
                        _treeModel.DeletePage(selectedNode);

                        //re-select the document
                        docReviewTree1.SelectTreeViewItem(_treeModel.NodeFromGlobalIndex(selectedNode.GlobalIndex));

                        // Problems are recomputed last, after the model and the selection reflect
                        // the removed page.
                        _treeModel.UpdateProblems();
                    }
                });
            }
        }

        public void CopySelectedDocument()
        {
            // Requires exactly one selected item, and it must be a document node; a batch node or
            // a multi-selection copies nothing.
            if (!IsCopyPasteable || docReviewTree1.SelectedNodes.Count != 1 || !(docReviewTree1.SelectedNodes[0] is DocReviewNode))
                return;

            var selectedNode = docReviewTree1.GetSelectedNodes().OfType<DocReviewNode>().First();

            CopyDocument(selectedNode);
        }

        /// <summary>
        /// Copies a whole document: the flags of every document node are cleared first, so at most
        /// one node shows as being cut or copied.
        /// </summary>
        public void CopyDocument(DocReviewNode source)
        {
            if (!IsCopyPasteable)
                return;

            // clear any existing 'cut' state
            foreach (var node in _treeModel.Nodes)
            {
                if (!(node is DocReviewNode))
                    continue;
                (node as DocReviewNode).IsBeingCut = false;
                (node as DocReviewNode).IsBeingCopied = false;
            }

            // The false argument marks a document copy; CopyPage passes true for a page copy.
            DRClipboard.Set(source, false);
            source.IsBeingCopied = true;
        }

        /// <summary>
        /// Acts only on a node selection and only on the first document node in it. A
        /// PageNumberToCopy of -1 means no page is marked, so the whole document is copied; any
        /// other value copies a page.
        /// </summary>
        public void CopySelectedItem()
        {
            if (!IsCopyPasteable)
                return;
            if (docReviewTree1.SelectionType != DocReviewTreeSelectionType.Nodes)
                return;
            var selectedNodes = GetSelectedNodes().ToList();
            if (!selectedNodes.Any())
                return;
            var firstNode = selectedNodes.OfType<DocReviewNode>().FirstOrDefault();
            if (firstNode == null)
                return;
            if (firstNode.PageNumberToCopy != -1)
            {
                CopyPage(firstNode);
            }
            else
            {
                CopyDocument(firstNode);
            }
        }

        /// <summary>
        /// Page counterpart of CopyDocument: it clears the same cut and copied flags on every
        /// document node, then stores the source as a page copy.
        /// </summary>
        public void CopyPage(DocReviewNode source)
        {
            if (!IsCopyPasteable)
                return;

            // clear any existing 'cut' state
            foreach (var node in _treeModel.Nodes.OfType<DocReviewNode>())
            {
                node.IsBeingCut = false;
                node.IsBeingCopied = false;
            }

            DRClipboard.Set(source, true);
            source.IsBeingCopied = true;
        }

        public void CopySelectedPage()
        {
            if (!IsCopyPasteable)
                return;
            if (docReviewTree1.SelectedNodes.Count != 1)
                return;
            var selectedNode = docReviewTree1.FirstOrDefaultNodeInSelection as DocReviewNode;
            if (selectedNode == null)
                return;
            // A SelectedPageIndex of -1 or lower means no page is chosen, so there is nothing to
            // copy.
            if (selectedNode.SelectedPageIndex <= -1)
                return;

            CopyPage(selectedNode);
        }

        /// <summary>
        /// Same single-node and page-index tests as CopySelectedPage, but the copy goes straight
        /// into a new document instead of the clipboard.
        /// </summary>
        public void CopySelectedPageToNewDocument()
        {
            if (!(docReviewTree1.SelectedItem is DocReviewNode selectedNode))
                return;
            if (selectedNode.SelectedPageIndex <= -1)
                return;

            CopyPageToNewDocument(selectedNode);
        }

        /// <summary>
        /// The action copies the selected page into a new XDocument and returns its info through
        /// the out parameter. On failure the method returns before the model is touched. On success
        /// the new node is inserted relative to the source node, rules are revalidated, the new
        /// node is refreshed, and it is then selected, expanded and scrolled into view.
        /// </summary>
        public void CopyPageToNewDocument(DocReviewNode source)
        {
            CscXDocInfo newdocInfo;
            bool boExecuted = _copyPageToNewDocumentAction.Execute(source.XDocInfo, source.SelectedPageIndex, out newdocInfo);
            if (!boExecuted)
                return;

            DocReviewNode nodePasted = _treeModel.InsertDocument(source, newdocInfo);
            _treeModel.ValidateRules();
            _treeModel.RefreshDoc(newdocInfo, nodePasted);
            nodePasted.SelectNodeAndImage();
            nodePasted.Expand();
            docReviewTree1.ScrollNodeIntoView(nodePasted);
        }

        public void Paste()
        {
            if (!IsCopyPasteable)
                return;
            if (!IsRestructureEnabled)
                return;
            // The clipboard holds only an ID, so the document is looked up again; if it is gone,
            // the user is told and the clipboard is emptied so the next paste does not fail the
            // same way.
            if (ClipboardExtensions.GetDocumentById(DRClipboard.DocumentID) == null)
            {
                MessageBox.Show(Resources.CopyPaste_ItemLost, _msgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error);
                DRClipboard.Delete();
                return;
            }
            try
            {
                // A null PageID means a whole document was copied; otherwise one page was.
                bool documentCopied = DRClipboard.PageID == null;
                if (documentCopied)
                {
                    if (!(docReviewTree1.SelectedItem is DocReviewNode) && !(docReviewTree1.SelectedItem is DocReviewBatchNode))
                        return;

                    // find where the source document is in the tree view
                    var match = FindMatchInTreeView();
                    if (match != null)
                    {
                        // If the batch node is selected, the paste goes after the folder's last
                        // document. For example, with five documents the node with the global
                        // index of DocInfos[4] becomes the destination.
                        var destinationNode = docReviewTree1.SelectedItem as DocReviewNode ?? _treeModel.NodeFromGlobalIndex(XFolder.DocInfos[XFolder.DocInfos.Count - 1].GlobalIndex);
                        if (destinationNode == null)
                            return;

                        var cscXDocInfo = ClipboardExtensions.GetDocumentById(DRClipboard.DocumentID);

                        // Builds one file name per page by following each page's IndexOfSourceFile
                        // into the SourceFiles list. For example, a page whose index is 0 takes
                        // the name of the first source file.
                        var pageFilenames = new String[cscXDocInfo.XDocument.CDoc.Pages.Count];
                        for (int i = 0; i < cscXDocInfo.XDocument.CDoc.Pages.Count; i++)
                        {
                            var sourceFileIndex = cscXDocInfo.XDocument.CDoc.Pages[i].IndexOfSourceFile;
                            pageFilenames[i] = cscXDocInfo.XDocument.CDoc.SourceFiles[sourceFileIndex].FileName;
                        }

                        // A null result means the structure check or the copy action failed, and
                        // the selection is left unchanged.
                        var nodePasted = PasteDocument(destinationNode, cscXDocInfo, pageFilenames);

                        if (nodePasted == null)
                            return;

                        nodePasted.SelectNodeAndImage(true);
                        nodePasted.SelectedPageIndex = 0;
                    }
                    else
                    {
                        // Document is no longer there
                        MessageBox.Show(Resources.CopyPaste_ItemLost, _msgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error);
                        DRClipboard.Delete();
                    }
                }
                else
                {
                    if (!(docReviewTree1.SelectedItem is DocReviewNode))
                        return;

                    // find where the source document is in the tree view
                    var match = FindMatchInTreeView();
                    if (match != null)
                    {
                        var destinationNode = (DocReviewNode)docReviewTree1.SelectedItem;
                        // match.Value.Key is the node of the source document and match.Value.Value
                        // is the copied page's index, which selects the page whose source file
                        // name is passed on.
                        PastePage(destinationNode.XDocInfo.GlobalIndex, match.Value.Key.XDocInfo.XDocument.CDoc.Pages[match.Value.Value].SourceFileName,
                            match.Value.Key.XDocInfo, match.Value.Value);
                    }
                    else
                    {
                        // Document is no longer there
                        MessageBox.Show(Resources.CopyPaste_ItemLost, _msgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error);
                        DRClipboard.Delete();
                    }
                }
            }
            catch (Exception ex)
            {
                // Any exception during the paste reports the message and stack trace and then
                // clears the clipboard, so the same content cannot be pasted again.
                MessageBox.Show(Resources.CopyPaste_ErrorOccured + Environment.NewLine + ex.Message + Environment.NewLine + ex.StackTrace, _msgBoxTitle);
                DRClipboard.Delete();
            }
        }

        /// <summary>
        /// Refuses the paste when the number of file names differs from the source's page count,
        /// since each page needs exactly one file name.
        /// </summary>
        private DocReviewNode PasteDocument(DocReviewNode destination, CscXDocInfo oSrcXDocInfo, ICollection<string> imageFilenames)
        {
            if (oSrcXDocInfo.XDocument.CDoc.Pages.Count != imageFilenames.Count)
            {
                MessageBox.Show(Resources.CopyPaste_InvalidStructure, _msgBoxTitle);
                return null;
            }

            // The copy goes directly after the destination document: for a destination with
            // IndexInFolder 2 the new document is placed at index 3.
            var nToIndexInFolder = destination.XDocInfo.IndexInFolder + 1;
            // The node returned from WaitOperation is the method's result. It is null when the
            // copy action reports failure, in which case the model is not changed.
            return WaitOperation(() =>
            {
                // execute copy and paste action
                var result = _copyDocumentAction.Execute(oSrcXDocInfo, nToIndexInFolder, false);

                if (!result.Success)
                    return null;

                // As in CopyPageToNewDocument, the new node is inserted, rules are revalidated and
                // the document is then refreshed, in that order.
                var destNode = _treeModel.InsertDocument(destination, result.NewXDocInfo);
                _treeModel.ValidateRules();
                _treeModel.RefreshDoc(result.NewXDocInfo, destNode);

                return destNode;
            });
        }
    }
}
