/*
 * Provides the review control's page and document editing: pasting a copied page, splitting a
 * document, rotating pages, selected documents or the whole batch, deleting documents and moving
 * documents or pages. Most operations first clear or refresh DRClipboard entries for the affected
 * pages, because their indices are about to change. They then run inside WaitOperation, where an
 * action object changes the underlying XDoc data. Only when that action succeeds do they record an
 * undo entry through ActionManager.Perform and make _treeModel and docReviewTree1 match the new
 * data. All rotation paths end in InternalRotate, and InternalHasDataOnPage decides whether the
 * user is asked to confirm first.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Galtarix.Annotations.Components;
using Galtarix.DocumentReview.Classes;
using Galtarix.DocumentReview.Interfaces;
using Galtarix.Memphis.Viewer;
using Galtarix.Shared;
using Galtarix.Cascade.Image;
using Galtarix.Cascade.PDFDocument;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Mailroom.BatchEditing.DocReview;
using Galtarix.Mailroom.BatchEditing.Templates;
using Galtarix.Transformation.Shared.Registry;

namespace Galtarix.DocumentReview
{
    public partial class ctlDocumentReview : UserControl, IUserSettingsProvider, IService
    {
        private void PastePage(int nGlobalDocIndex, string imageFilename, CscXDocInfo srcDocInfo,
            int srcIndex)
        {
            var oXDocInfo = XFolder.GetDocInfoByGlobalIndex(nGlobalDocIndex);

            // The insert position is the page after the node's PageNumberToCopy when it is set,
            // and the end of the document when it is -1. For example, PageNumberToCopy 2 inserts
            // at index 3, and a 5-page document with -1 inserts at index 5.
            var pageIndex = _treeModel.NodeFromGlobalIndex(nGlobalDocIndex).PageNumberToCopy != -1
                ? _treeModel.NodeFromGlobalIndex(nGlobalDocIndex).PageNumberToCopy + 1
                : oXDocInfo.PageCount;

            WaitOperation(() =>
            {
                // If the copy fails, the tree, the selection and the undo history are all left
                // untouched.
                if (!_copyPageAction.Execute(srcDocInfo, srcIndex,
                    oXDocInfo, pageIndex)) return;

                // A TIFF can hold several frames, so its page count is asked from the image
                // library; any other format is treated as one page.
                var nFrameCount = 1;
                var ci = new CscImageClass();
                ci.Load(imageFilename, 0);
                if (IsTiff(ci.FileFormat))
                    nFrameCount = ci.StgFilterControl(CscImageFileFormat.CscImgFileFormatTIFFUncompressed, CscStgControlOptions.CscStgCtrlTIFFGetPageCount, imageFilename, 0, 0);

                var pca = new PageCopiedAction();
                ActionManager.Perform(pca);

                try
                {
                    DocReviewNode node = _treeModel.NodeFromGlobalIndex(nGlobalDocIndex);
                    if (node == null) return;

                    // For a multi-frame paste the node reloads all of its pages rather than
                    // inserting a single thumbnail, because several pages may have arrived.
                    if (nFrameCount > 1)
                    {
                        DocReviewTreeModel.RefreshPages(node);
                    }
                    else
                    {
                        // The image is created with frame 0 and the target page index, then
                        // inserted as a one-element array.
                        var image = new DocReviewImage(imageFilename, 0, 0, pageIndex);
                        // insert pasted page
                        var docReviewImages = new DocReviewImage[] {image};
                        node.InsertPages(docReviewImages, pageIndex, false);
                        node.RedrawThumbnail(pageIndex);
                    }

                    // Problem text and tooltip are refreshed before selection, so the node shows
                    // its state after the insert.
                    UpdateProblemText(node);
                    UpdateProblemToolTip(node);
                    node.SelectNodeAndImage(true);
                    node.SelectedPageIndex = pageIndex;
                    node.Expand();
                    // refresh problem list in the UI.
                    _treeModel.UpdateProblems(false);
                }
                catch
                {
                    // The copy action has already run at this point, so an error here leaves the
                    // data changed while the tree may be partly updated.
                    MessageBox.Show(Galtarix.DocumentReview.Properties.Resources.CopyPaste_ErrorOccured, _msgBoxTitle);
                }
            });

        }

        /// <summary>
        /// Splits the selected document so that its selected page begins a new document. It does
        /// nothing when no document node is selected or when the first page is selected.
        /// </summary>
        public void SplitBeforeCurrentPageInDocument()
        {
            if (!(docReviewTree1.SelectedItem is DocReviewNode)) return;

            var selectedNode = (DocReviewNode) docReviewTree1.SelectedItem;

            if (selectedNode.SelectedPageIndex == 0) return;

            var pageIndex = selectedNode.SelectedPageIndex;
            int nGlobalDocIndex = selectedNode.XDocInfo.GlobalIndex;

            // Every clipboard entry for this document and each of its pages is updated before
            // splitting, since the pages after the split point move to another document.
            DRClipboard.UpdateClipboard(selectedNode, false); // deleting clipboard entries
            for (int i = 0; i < selectedNode.XDocInfo.PageCount; i++)
            {
                DRClipboard.UpdateClipboard(selectedNode, i);
            }

            WaitOperation(() =>
            {
                if (!_splitDocumentAction.Execute(selectedNode.XDocInfo, pageIndex)) return;
                var pca = new DocumentSplitAction();
                ActionManager.Perform(pca);

                // The split-off document follows the original, so it is fetched at global index +
                // 1 and given to the tree model with the original's folder index.
                var oXDocInfo = XFolder.GetDocInfoByGlobalIndex(nGlobalDocIndex + 1);
                _treeModel.Split(selectedNode.XDocInfo.IndexInFolder, oXDocInfo);
            });
        }

        public bool RotatePageRight()
        {
            return RotatePage(CscRotationInfo.CscRotateRight);
        }

        public bool RotatePageLeft()
        {
            return RotatePage(CscRotationInfo.CscRotateLeft);
        }

        public bool RotatePage180()
        {
            return RotatePage(CscRotationInfo.CscRotate180);
        }

        public bool RotateDocumentsRight()
        {
            return RotateSelectedDocuments(CscRotationInfo.CscRotateRight);
        }

        public bool RotateDocumentsLeft()
        {
            return RotateSelectedDocuments(CscRotationInfo.CscRotateLeft);
        }

        public bool RotateDocuments180()
        {
            return RotateSelectedDocuments(CscRotationInfo.CscRotate180);
        }

        /// <summary>
        /// Rotates every document node in the tree after a yes/no question. Returns true once the
        /// rotation has run, even if RotateDocuments stops at its many-pages dialog.
        /// </summary>
        private bool RotateBatch(CscRotationInfo rotationDirection)
        {
            var docNodes =
                docReviewTree1.Nodes.OfType<DocReviewNode>()
                    .ToList();
            
            if (!docNodes.Any())
                return false;

            if (MessageBox.Show(Galtarix.DocumentReview.Properties.Resources.Question_RotateBatch,
                _msgBoxTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
                return false;

            WaitOperation(() => { RotateDocuments(docNodes, rotationDirection); });
            return true;
        }

        /// <summary>
        /// Rotates every page of the given documents, one undo action per rotated page. It warns
        /// first when the total page count exceeds NUMBEROFPAGESFORPROMPT and the stored setting
        /// allows the warning.
        /// </summary>
        private void RotateDocuments(IList<DocReviewNode> docNodes, CscRotationInfo rotationDirection)
        {
            var allPages = docNodes.Sum(dn => dn.XDocInfo.PageCount);
            if (allPages > NUMBEROFPAGESFORPROMPT && GetWarnAboutRotatingManyPages())
            {
                var dlg = new dlgNotAgain();
                var doNotShowMessageAgain = true;

                // The dialog starts with "do not show again" ticked; the stored value is its
                // inverse, so leaving it ticked turns the warning off.
                var result = dlg.ShowNotAgain(this, _msgBoxTitle,
                    Galtarix.DocumentReview.Properties.Resources.Info_RotatingManyPagesTakesLong,
                    ref doNotShowMessageAgain);
                dlg.Dispose();

                SaveWarnAboutRotateManyPages(!doNotShowMessageAgain);

                // Cancel stops the work before any page is rotated.
                if (result == DialogResult.Cancel) return;
            }

            // The document open in the viewer is found by file name; only its selected page is
            // passed to InternalRotate as the active page.
            var selectedDocNode = annotationProvider1.XDocument != null
                    ? docNodes.FirstOrDefault(o => o.XDocInfo.FileName == annotationProvider1.XDocument.FileName)
                    : null;

            foreach (var docNode in docNodes)
            {
                if (docNode == null) continue;
                var isDocSelected = Equals(docNode, selectedDocNode);
                var xDocument = docNode.XDocInfo.XDocument;
                var cDocument = xDocument.CDoc;
                for (int i = 0; i < docNode.XDocInfo.PageCount; i++)
                {
                    // Each page's clipboard entry is refreshed before that page changes.
                    DRClipboard.UpdateClipboard(docNode.XDocInfo.ParentFolder, docNode.XDocInfo.IndexInFolder, i);
                    
                    var cDocPage = cDocument.Pages.get_ItemByIndex(i);
                    // The page's load state is captured so that pages loaded only for rotation can
                    // be unloaded again. This keeps a large batch from leaving every page image in
                    // memory.
                    var preRotateLoaded = cDocPage.IsImageLoaded;
                    var isActivePage = isDocSelected && docNode.SelectedPageIndex == i;
                    var scia = InternalRotate(docNode.XDocInfo, i, rotationDirection, isActivePage);
                    if (scia != null)
                    {
                        if (!preRotateLoaded)
                            cDocPage.UnloadImage();
                        // The rotated image and page COM objects are released per page; the
                        // document objects are released after the page loop.
                        Marshal.FinalReleaseComObject(scia);
                        Marshal.FinalReleaseComObject(cDocPage);
                        
                        var pca = new PageRotatedAction();
                        ActionManager.Perform(pca);
                    }
                }

                Marshal.FinalReleaseComObject(cDocument);
                Marshal.FinalReleaseComObject(xDocument);

                // Thumbnails are turned once per document by the angle of this rotation.
                docReviewTree1.RotateThumbnails(docNode, AngleFromCscRotationInfo(rotationDirection), -1);
            }
        }

        /// <summary>
        /// Stores the flag as the string "True" or "False" under the DocumentReview registry key.
        /// </summary>
        private static void SaveWarnAboutRotateManyPages(bool warnAboutRotatingManyPages)
        {
            RegistryAccessor.Instance.SetValue("SOFTWARE\\Galtarix\\Transformation\\4.0\\DocumentReview", "WarnBeforeRotatingManyPages",
                Convert.ToString(warnAboutRotatingManyPages));
        }

        private static bool GetWarnAboutRotatingManyPages()
        {
            // A missing value defaults to "True", so the warning shows until the user opts out;
            // Convert.ToBoolean expects a "True"/"False" string.
            var value = RegistryAccessor.Instance.GetValue("SOFTWARE\\Galtarix\\Transformation\\4.0\\DocumentReview", "WarnBeforeRotatingManyPages",
                Convert.ToString(true));
            return Convert.ToBoolean(value);
        }

        /// <summary>
        /// Maps a rotation to clockwise degrees: Right 90, Left 270, 180 gives 180, None gives 0.
        /// Any other value throws.
        /// </summary>
        private static int AngleFromCscRotationInfo(CscRotationInfo rotationDirection)
        {
            switch (rotationDirection)
            {
                case CscRotationInfo.CscRotateNone:
                    return 0;
                case CscRotationInfo.CscRotateRight:
                    return 90;
                case CscRotationInfo.CscRotateLeft:
                    return 270;
                case CscRotationInfo.CscRotate180:
                    return 180;
                default:
                    throw new ArgumentOutOfRangeException(nameof(rotationDirection), rotationDirection, null);
            }
        }

        /// <summary>
        /// Rotates the selected documents. It asks for confirmation only if at least one of their
        /// pages holds extracted data, using singular or plural text depending on how many
        /// documents are selected.
        /// </summary>
        private bool RotateSelectedDocuments(CscRotationInfo rotationDirection)
        {
            var selectedDocNodes = GetSelectedNodes().OfType<DocReviewNode>().ToList();
            if (selectedDocNodes.Count == 0)
                return false;

            var messageNeed = false;
            try
            {
                // Every page of every selected document is checked; there is no early exit once
                // data is found.
                foreach (var dn in selectedDocNodes)
                {
                    for (int i = 0; i < dn.XDocInfo.PageCount; i++)
                    {
                        if (InternalHasDataOnPage(i, dn.XDocInfo.XDocument))
                            messageNeed = true;
                    }
                }
            }
            catch (Exception)
            {
                // Any failure while checking for data, such as an unknown field type, cancels the
                // rotation and returns false.
                return false;
            }

            if (messageNeed)
            {
                var msgText = selectedDocNodes.Count == 1
                    ? Galtarix.DocumentReview.Properties.Resources.Question_RotateDocument
                    : Galtarix.DocumentReview.Properties.Resources.Question_RotateDocuments;

                if (MessageBox.Show(msgText, _msgBoxTitle, MessageBoxButtons.YesNo,
                    MessageBoxIcon.Question) == DialogResult.No)
                    return false;
            }

            WaitOperation(() => { RotateDocuments(selectedDocNodes, rotationDirection); });

            return true;
        }

        public bool RotateBatchRight()
        {
            return RotateBatch(CscRotationInfo.CscRotateRight);
        }

        public bool RotateBatchLeft()
        {
            return RotateBatch(CscRotationInfo.CscRotateLeft);
        }

        public bool RotateBatch180()
        {
            return RotateBatch(CscRotationInfo.CscRotate180);
        }

        /// <summary>
        /// Rotates only the selected page of the selected document; -1 means no page is selected.
        /// </summary>
        private bool RotatePage(CscRotationInfo rotationDirection)
        {
            var selectedNode = docReviewTree1.SelectedItem as DocReviewNode;
            if (selectedNode == null || selectedNode.SelectedPageIndex == -1)
                return false;
            var selectedDoc = selectedNode.XDocInfo;
            var selectedPage = selectedNode.SelectedPageIndex;

            try
            {
                // The confirmation appears only when warnings are not suppressed, the page holds
                // data and ShowSuppressRotateWarning is set. Ticking "do not show again" clears
                // both flags for later calls.
                if (!SuppressRotateWarning &&
                    InternalHasDataOnPage(selectedPage, selectedDoc.XDocument) && ShowSuppressRotateWarning)
                {
                    using (var rotateDialog = new dlgNotAgain())
                    {
                        var doNotShowMessageAgain = false;
                        if (rotateDialog.ShowNotAgain(this, _msgBoxTitle,
                                Galtarix.DocumentReview.Properties.Resources.Confirm_Rotate,
                                ref doNotShowMessageAgain) == DialogResult.Cancel)
                            return false;
                        if (doNotShowMessageAgain)
                        {
                            SuppressRotateWarning = true;
                            ShowSuppressRotateWarning = false;
                        }
                    }
                }
            }
            catch
            {
                // An exception from the data check or the dialog aborts the rotation.
                return false;
            }
            
            DRClipboard.UpdateClipboard(selectedDoc.ParentFolder, selectedDoc.IndexInFolder, selectedPage);
            
            // A null result means nothing was rotated, so no undo action is recorded.
            var scia = InternalRotate(selectedDoc, selectedPage, rotationDirection, true);
            if (scia == null)
                return false;
            
            var pca = new PageRotatedAction();
            ActionManager.Perform(pca);
            
            // The viewer gets either the rotated colour image or the page's bitonal image,
            // produced with the project's colour conversion setting.
            if (_showColorImage)
            {
                _docViewer.Document = scia;
            }
            else
            {
                var scib = (CscImage)selectedDoc.XDocument.CDoc.Pages
                    .get_ItemByIndex(selectedPage)
                    .GetBitonalImage(_treeModel.Project.ColorConversion);
                _docViewer.Document = scib;
            }

            // The thumbnail is redrawn before the current page is displayed again.
            docReviewTree1.RedrawThumbnail(selectedNode, selectedPage);
            DisplayCurrentPage(docReviewTree1, new EventArgs());
            return true;
        }

        /// <summary>
        /// Returns true if the page holds a Field-type field, the start of any table row, or, when
        /// the document has at least one representation, any words. Document and Word fields are
        /// skipped, and any other field type throws.
        /// </summary>
        private static bool InternalHasDataOnPage(int pageIndex, CscXDocument oXDocument)
        {
            for (var i = 0; i <= oXDocument.Fields.Count - 1; i++)
            {
                var oExtractionField = oXDocument.Fields.get_ItemByIndex(i);
                switch (oExtractionField.FieldType)
                {
                    case CscExtractionFieldType.CscExtractionFT_Document:
                    case CscExtractionFieldType.CscExtractionFT_Word:
                        break;
                    case CscExtractionFieldType.CscExtractionFT_Field:
                        if (oExtractionField.PageIndex == pageIndex)
                            return true;
                        break;
                    case CscExtractionFieldType.CscExtractionFT_Table:
                        // Rows are scanned from the last to the first; the direction does not
                        // change the result.
                        for (int j = oExtractionField.Table.Rows.Count - 1; j >= 0; j--)
                        {
                            var row = oExtractionField.Table.Rows.get_ItemByIndex(j);
                            if (row.StartPage == pageIndex)
                                return true;
                        }
                        break;
                    default:
                        throw new ArgumentOutOfRangeException();
                }
            }

            // The representation count is checked first, so page words are read only when the
            // document has a representation.
            return oXDocument.Representations.Count > 0 && oXDocument.Pages.get_ItemByIndex(pageIndex).Words.Count > 0;
        }

        /// <summary>
        /// Deletes the selected documents, with confirmation unless skipQuestion is true. It
        /// refuses when NodeCount is 2 or when every node is selected.
        /// </summary>
        public void DeleteDocument(bool skipQuestion = false)
        {
            var selectedNodes = GetSelectedNodes().ToList();
            if (!selectedNodes.Any()) return;

            if (_treeModel.NodeCount == 2 || _treeModel.Nodes.Count - selectedNodes.Count == 0)
            {
                MessageBox.Show(Galtarix.DocumentReview.Properties.Resources.CannotDeleteDocument, _msgBoxTitle);
                return;
            }

            if (!skipQuestion)
            {
                var msgText = selectedNodes.Count == 1
                    ? Galtarix.DocumentReview.Properties.Resources.DeleteDocumentOkCancel
                    : Galtarix.DocumentReview.Properties.Resources.DeleteDocumentsOkCancel;

                if (MessageBox.Show(msgText, _msgBoxTitle, MessageBoxButtons.YesNo) == DialogResult.No)
                    return;
            }

            WaitOperation(() =>
            {
                var index = 0;
                foreach (var node in selectedNodes.OfType<DocReviewNode>())
                {
                    // The tree position is taken before deletion, so a nearby node can be selected
                    // afterwards.
                    var i = docReviewTree1.GetNodeIndex(node);

                    DRClipboard.UpdateClipboard(node, false); // deleting clipboard entries
                    for (int j = 0; j < node.XDocInfo.PageCount; j++)
                    {
                        DRClipboard.UpdateClipboard(node, j);
                    }

                    // A failed delete leaves the lambda at once, skipping the remaining documents
                    // and the reselection below.
                    if (!_deleteDocumentAction.Execute(node.XDocInfo)) return;
                    var pca = new DocumentDeletedAction();
                    ActionManager.Perform(pca);

                    _treeModel.DeleteDocument(node);

                    // The index is clamped to the last node. For example, deleting index 4 when 4
                    // nodes remain gives index 3.
                    if (i >= _treeModel.NodeCount)
                        i = _treeModel.NodeCount - 1;

                    index = i;
                }

                // Only the position of the last deleted document decides which node is selected
                // afterwards.
                docReviewTree1.SelectionType = DocReviewTree.SelectionMode.Single;
                docReviewTree1.SelectTreeViewItem(_treeModel.Nodes[index]);
                _treeModel.UpdateProblems(false);
            });
        }

        /// <summary>
        /// Moves the selected document to the first, previous, next or last position by global
        /// index; last uses Count - 2. If no node exists at the target index, nothing happens.
        /// </summary>
        public void MoveDocumentTo(MoveOptions moveDocumentTo)
        {
            if (!(docReviewTree1.SelectedItem is DocReviewNode)) return;
            var startNode = (DocReviewNode) docReviewTree1.SelectedItem;

            DocReviewNode destNode = null;
            switch (moveDocumentTo)
            {
                case MoveOptions.MoveFirst:
                    destNode = _treeModel.NodeFromGlobalIndex(0);
                    break;
                case MoveOptions.MoveUp:
                    destNode = _treeModel.NodeFromGlobalIndex(startNode.GlobalIndex - 1);
                    break;
                case MoveOptions.MoveDown:
                    destNode = _treeModel.NodeFromGlobalIndex(startNode.GlobalIndex + 1);
                    break;
                case MoveOptions.MoveLast:
                    destNode = _treeModel.NodeFromGlobalIndex(docReviewTree1.Count - 2);
                    break;
            }
            if (destNode == null)
                return;

            // Both document infos are fetched again from their parent folders by folder index.
            var srcDocInfo = startNode.XDocInfo.ParentFolder.DocInfos.get_ItemByIndex(startNode.XDocInfo.IndexInFolder);
            var destDocInfo = destNode.XDocInfo.ParentFolder.DocInfos.get_ItemByIndex(destNode.XDocInfo.IndexInFolder);

            MoveDocument(srcDocInfo, destDocInfo);
            // The moved document is scrolled to at its new global index and reselected with the
            // page that was selected before.
            docReviewTree1.ScrollToNode(srcDocInfo.GlobalIndex);

            var nCurrentPageIndex = startNode.SelectedPageIndex;

            docReviewTree1.SelectTreeViewItem(startNode, true, nCurrentPageIndex);

            if (nCurrentPageIndex == -1)
            {
                startNode.SelectNodeAndImage(true);
                return;
            }

            startNode.SelectedPageIndex = nCurrentPageIndex;


        }

        /// <summary>
        /// Moves one page within a document or into another document.
        /// </summary>
        private void MovePage(DocReviewNode sourceNode, DocReviewNode destNode, int sourcePage, int destPage)
        {
            var sourcePageIndex = sourcePage;
            var targetPageIndex = destPage;

            var sourceXDocInfo = sourceNode.XDocInfo;
            var targetXDocInfo = destNode.XDocInfo;

            // Moving the only page out of a document asks for confirmation first, since the source
            // would be left without pages.
            if (sourceXDocInfo.PageCount < 2 && !sourceXDocInfo.Equals(targetXDocInfo))
            {
                if (MessageBox.Show(Galtarix.DocumentReview.Properties.Resources.MSG_DeleteOnlyPage,
                _msgBoxTitle, MessageBoxButtons.YesNo) == DialogResult.No)
                    return;
            }

            // Setting RefreshRequested stops thumbnail loading while the page order changes.
            docReviewTree1.ThumbnailLoader.RefreshRequested = true; // stop thumbnail loading

            DRClipboard.UpdateClipboard(sourceXDocInfo.ParentFolder, sourceXDocInfo.IndexInFolder);

            // A forward move inside the same document adds one to the target. For example, page 1
            // to 3 passes 4 to the move action, while the tree model still receives 3.
            if (sourceXDocInfo.GlobalIndex == targetXDocInfo.GlobalIndex && targetPageIndex > sourcePageIndex)
                targetPageIndex += 1;

            WaitOperation(() =>
            {
                if (!_movePageAction.Execute(sourceXDocInfo, sourcePageIndex, targetXDocInfo, targetPageIndex))
                    return;
                var pca = new PageMovedAction();
                ActionManager.Perform(pca);

                // The tree model gets the image of the source node's selected page, together with
                // the unadjusted destPage.
                var dragData = new System.Windows.DataObject(sourceNode.ImageList.Items[sourceNode.SelectedPageIndex]);
                _treeModel.MovePages(sourceNode, destNode, dragData, destPage);
            });
        }

        /// <summary>
        /// Moves a document to a folder position through the move action and then updates the tree
        /// model with the original folder indices.
        /// </summary>
        private void MoveDocument(CscXDocInfo srcInfo, CscXDocInfo destInfo)
        {
            var sourceDocIndexInFolder = srcInfo.IndexInFolder;
            var srcDoc = _treeModel.NodeFromGlobalIndex(srcInfo.GlobalIndex);
            var destDocIndexInFolder = destInfo.IndexInFolder;
            var destDoc = _treeModel.NodeFromGlobalIndex(destInfo.GlobalIndex);
            var nToDocIndexInFolder = destInfo.IndexInFolder;

            // In the same folder, a downward move adds one to the target. For example, index 2 to
            // 5 passes 6 to the action, while the tree model gets 2 and 5.
            if (srcInfo.ParentFolder.GlobalIndex == destInfo.ParentFolder.GlobalIndex &&
                destInfo.IndexInFolder > srcInfo.IndexInFolder)
                nToDocIndexInFolder += 1;  

            WaitOperation(() =>
            {
                if (_moveDocumentAction.Execute(srcInfo, destInfo.ParentFolder, nToDocIndexInFolder))
                {
                    var srcNodeSelected = -1;
                    if (docReviewTree1.SelectedNodes.Count > 0)
                    {
                        foreach (INode node in docReviewTree1.SelectedNodes)
                        {
                            if (node is DocReviewNode && node.Equals(srcDoc))
                                srcNodeSelected = srcDoc.GlobalIndex;
                        }
                    }

                    // If the source node was selected, it is removed from the selection and the
                    // destination node is added.
                    if (srcNodeSelected != -1)
                    {
                        docReviewTree1.SelectedNodes.Remove(srcDoc);
                        docReviewTree1.SelectedNodes.Add(destDoc);
                    }

                    _treeModel.MoveDocument(sourceDocIndexInFolder, destDocIndexInFolder);

                    var mda = new DocumentMovedAction();
                    ActionManager.Perform(mda);

                    // A document with no selected page gets its node and image selected, and then
                    // the problem list is refreshed.
                    if (srcDoc.SelectedPageIndex == -1)
                        srcDoc.SelectNodeAndImage(true);

                    _treeModel.UpdateProblems(false);
                }
            });
        }

    }
}
