/*
 * Exposes state derived from the review tree's selection and the tree model as properties, and
 * carries out class confirmation, document merging and page rotation for the control. Confirmation
 * and merging hand each node to an action object, publish a matching action through ActionManager
 * when it succeeds, and then rebuild the tree model's problem list with UpdateProblems. Each
 * private On* method returns at once when no handler is attached; otherwise it fills an event-args
 * object and raises the event, and the Before variants copy Cancel, and for some a changed name,
 * back to the caller. WaitOperation shows a wait cursor around long work and then restores the
 * earlier cursor.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using Infragistics.Win;
using Galtarix.Annotations.Components;
using Galtarix.DocumentReview.Classes;
using Galtarix.DocumentReview.Extensions;
using Galtarix.DocumentReview.Interfaces;
using Galtarix.Mailroom.BatchEditing;
using Galtarix.Mailroom.BatchEditing.DocReview;
using Galtarix.Cascade.Extensions;
using Galtarix.Cascade.Image;
using Galtarix.Cascade.XDoc;
using Galtarix.Mailroom.BatchEditing.Templates;
using Panel = Infragistics.Win.Misc.UltraPanel;
using UserControl = System.Windows.Forms.UserControl;
using Control = System.Windows.Forms.Control;
using Cursor = System.Windows.Forms.Cursor;
using Cursors = System.Windows.Forms.Cursors;
using MouseEventArgs = System.Windows.Forms.MouseEventArgs;
using Point = System.Windows.Point;
using MessageBox = System.Windows.Forms.MessageBox;
using DialogResult = System.Windows.Forms.DialogResult;
using MessageBoxButtons = System.Windows.Forms.MessageBoxButtons;
using ExportType = Galtarix.DocumentReview.Classes.ThumbnailExporter.ExportType;

namespace Galtarix.DocumentReview
{
	public partial class ctlDocumentReview : UserControl, IUserSettingsProvider, IService
	{
		#region Custom Events

		//Event Delegate Section
		public delegate void SuppressRotateWarningChangedEventHandler(bool suppressRotateWarning);

		//Event Section
		public event SuppressRotateWarningChangedEventHandler SuppressRotateWarningChanged;

		#endregion

		/// <summary>
		///  In some cases the control needs to be total initalized before loading data.
		///  This property has to set BEFORE LoadBatch.
		/// </summary>
		public bool ImmediateControlInitialization
		{
			get => _immediateControlInitialization;
			set => _immediateControlInitialization = value;
		}

		/// <summary>
		/// We have to ask annotation provider to ignore some keyboard
		/// messages from the document review control (to let user
		/// use arrow keys to navigate between thumbnails)
		/// This property is intended to propagate this information.
		/// </summary>
		public bool IsComboBoxActive => docReviewTree1.SelectedCount == 1 &&
		                                ((DocReviewNode)docReviewTree1.SelectedItem).DocumentClassSelectionComboBox.IsChangeClassDropDownFocused;

		/// <summary>
		/// True while the annotation component has focus.
		/// </summary>
		public bool IsInViewer => annotationProvider1.IsAnnotationFocused;

		#region Public Properties

		/// <summary>
		/// Retrieve the current page index depending on the selection state of the DocReviewTree
		/// </summary>
		public int SelectedPageIndex
		{
			get
			{
				// With several documents selected, the tree's SelectedIndex is returned. With one
				// document selected, the value is instead that document's own page index. With
				// nothing selected, the value is -1.
				if (docReviewTree1.SelectedCount > 1)
				{
					// Return 0 based folder page index
					return docReviewTree1.SelectedIndex;
				}
				else
				{
					if (docReviewTree1.SelectedItem == null)
					{
						return -1;
					}
					return docReviewTree1.SelectedItem.SelectedPageIndex;
				}
			}
		}

		/// <summary>
		/// Retrieve the number of selected documents in the DocReviewTree.
		/// </summary>
		public int SelectedDocumentsCount
		{
			get
			{
				return docReviewTree1.SelectedCount;
			}
		}

		/// <summary>
		/// Retrieve the current selected document index.
		/// </summary>
		public int SelectedDocumentIndex
		{
			get
			{
				// The pattern match fails both for a null selection and for a selected item that
				// is not a DocReviewNode, and both cases fall through to -1.
				if (docReviewTree1.SelectedItem is DocReviewNode selectedNode)
				{
					if (selectedNode.XDocInfo == null)
					{
						//A non document node is selected.
						return -1;
					}

					return selectedNode.XDocInfo.IndexInFolder;
				}

				return -1;
			}
		}

		public bool ShowColorImage
		{
			get => _showColorImage;
			set
			{
				// No equality check is made, so every assignment redraws the current page, even
				// when the value is unchanged.
				_showColorImage = value;
				_showColorImageChanged = true;
				DisplayCurrentPage(docReviewTree1, EventArgs.Empty);
			}
		}

		/// <summary>
		/// Indicates if the selected nodes in the Document Review
		/// control are deletable.
		/// </summary>
		public bool IsDeletable
		{
			get => _treeModel.IsDeletable;
			set => _treeModel.IsDeletable = value;
		}

		/// <summary>
		/// Indicates if cut/copy/delete function are enabled on the
		/// selected nodes.
		/// </summary>
		public bool IsCopyPasteable
		{
			get => _treeModel.IsCopyPasteable;
			set => _treeModel.IsCopyPasteable = value;
		}

		public int SelectedDocumentNumPages
		{
			get
			{
				// Only DocReviewNode entries count, and the result is -1 unless exactly one of
				// them is selected.
				var doc = GetSelectedNodes().OfType<DocReviewNode>().ToList();
				if (doc.Count != 1)
				{
					return -1;
				}
				var currentNode = doc.First();
				return currentNode.XDocInfo.PageCount;
			}
		}

		public int SelectedFolderNumDocuments
		{
			get
			{
				// Returns 0 when no folder is loaded.
				if (_treeModel.XFolder == null)
				{
					return 0;
				}
				return _treeModel.XFolder.GetTotalDocumentCount();
			}
		}

		public int LastProblemIndex
		{
			get
			{
				// Keeps the index of the last node flagged as a problem and subtracts one. For
				// problems at nodes 2 and 5 the result is 4. With no problems it is 0 - 1 = -1,
				// and a single problem at node 0 also gives -1.
				var returnVal = 0;
				if (_treeModel.Nodes != null)
				{
					for (var i = 0; i < _treeModel.NodeCount; i++)
					{
						if (_treeModel.Nodes[i].IsProblem)
						{
							returnVal = i;
						}
					}
				}

				return returnVal - 1;
			}
		}

		public int FirstProblemIndex
		{
			get
			{
				// Returns the first problem node's index minus one. For problems at nodes 3 and 7
				// the result is 2. With no problems, or a problem only at node 0, the result is
				// -1.
				if (_treeModel.Nodes != null)
				{
					for (var i = 0; i < _treeModel.NodeCount; i++)
					{
						if (_treeModel.Nodes[i].IsProblem)
						{
							return i - 1;
						}
					}
				}

				return -1;
			}
		}

		public CscXFolder XFolder => _treeModel.XFolder;

		/// <summary>
		/// If true, it's possible to use merge, cut, paste or
		/// drag&drop functionalities.
		/// </summary>
		public bool IsRestructureEnabled
		{
			get => _treeModel.IsRestructureEnabled;
		}

		public bool IsSuggestedClass
		{
			get
			{
				// True only when the single selected item is a DocReviewNode whose suggested class
				// has not yet been confirmed.
				return docReviewTree1.SelectedItem is DocReviewNode selectedNode && selectedNode.IsConfirmable;
			}
		}

		public bool IsPageStructureReadOnly
		{
			get
			{
				var doc = GetSelectedNodes().OfType<DocReviewNode>().ToList();
				// The model decides read-only status from the whole list of selected document
				// nodes.
				return _treeModel.IsPageStructureReadOnly(doc);
			}
		}

		public bool IsPreviousNodeReadOnly
		{
			get
			{
				return docReviewTree1.SelectedItem is DocReviewNode selectedNode && selectedNode.IsPreviousNodeReadOnly;
			}
		}
		
		public bool EnableConfirm
		{
			get { return ShouldPropertyBeEnabled(node => node.EnableConfirm); }
		}

		public bool EnableDelete
		{
			get
			{
				// Deletion needs the model's permission, at least one selected document node, and
				// at least one document node left unselected. With 3 documents, selecting all 3
				// gives false and selecting 2 gives true.
				var selectedNodes = docReviewTree1.GetSelectedNodes().OfType<DocReviewNode>().ToList();
				return _treeModel.IsDeletable && selectedNodes.Any() &&
				       !(selectedNodes.Count == docReviewTree1.Nodes.OfType<DocReviewNode>().Count());
			}
		}

		/// <summary>
		/// Merging needs restructuring enabled, a page structure that is not read-only, and at
		/// least two selected document nodes.
		/// </summary>
		public bool EnableMerge => IsRestructureEnabled && !IsPageStructureReadOnly && GetSelectedNodes().OfType<DocReviewNode>().Count() > 1;

		#endregion

		#region Available Methods

		public void ConfirmDocumentClassFromMenu()
		{
			docReviewTree1.FocusClassSelectionDropDown();
			docReviewTree1.HideClassSelectionDropdown();
			ConfirmDocumentClass();
		}
		
		public void ConfirmDocumentClass()
		{
			var selectedNodes = GetSelectedNodes().ToList();
			if (!selectedNodes.Any())
			{
				// No thumbnails are selected.
				return;
			}
			// The non-short-circuit | makes every selected node go through confirmation. With ||,
			// nodes after the first success would be skipped and stay unconfirmed.
			var hadClassChanged = selectedNodes.OfType<DocReviewNode>().Aggregate(false, (current, selectedNode) => current | ConfirmDocumentClass(selectedNode));
			if (!hadClassChanged)
			{
				// User didn't actually change the class
				return;
			}
			// Legacy and Default navigation modes ask UpdateProblems for the old traversal, and
			// every other mode passes false.
			var oldTraversal = _treeModel.AutoNavigation == DocReviewTreeModel.AutoNavMode.Legacy ||
			                   _treeModel.AutoNavigation == DocReviewTreeModel.AutoNavMode.Default;
			_treeModel.UpdateProblems(oldTraversal);
		}

		private bool ConfirmDocumentClass(DocReviewNode node)
		{
			// Returns true only when the node was confirmable and the confirm action accepted it,
			// and false changes nothing.
			if (!node.IsConfirmable)
			{
				// No action was performed.
				return false;
			}

			// Class name and global index are read before Execute runs, and these values go into
			// the published action.
			var className = node.DocumentClass;
			var globalIndex = node.GlobalIndex;
			if (!_confirmClassAction.Execute(node.XDocInfo, className))
			{
				// No action was performed.
				return false;
			}
			//
			// Disallow changing this document class again.
			//
			node.IsConfirmable = false;

			// Subscribers hear of the confirmation only after the node is locked against further
			// confirmation.
			var action = new DocumentClassConfirmedAction(globalIndex, className);
			ActionManager.Perform(action);

			node.XDocInfo.UnloadDocument();

			return true;
		}

		private void MergeDocuments(IList<DocReviewNode> selectedNodes, bool skipQuestion = false)
		{
			// The first selected node receives all the others in list order. An empty list throws
			// at First.
			var destinationNode = selectedNodes.First();
			var destinationXDocInfo = destinationNode.XDocInfo;

			// The question is only asked when skipQuestion is false and the class names differ.
			// Any answer but Yes leaves the whole selection unmerged.
			if (!skipQuestion && HasDifferentClassnames(selectedNodes))
			{
				// The dialog names the destination's class, or the default resource name when the
				// destination has none.
				var classname = GetClassname(destinationNode);
				if (string.IsNullOrEmpty(classname))
				{
					classname = Properties.Resources.DefaultExtractionClassName;
				}
				if (MessageBox.Show(string.Format(Properties.Resources.MergeDocumentOkCancel, classname), _msgBoxTitle,
						MessageBoxButtons.YesNo) !=
					DialogResult.Yes)
				{
					return;
				}
			}

			// Each remaining node is merged separately, so the clipboard steps below repeat once
			// per source.
			foreach (var sourceNode in selectedNodes.Skip(1))
			{
				var sourceXDocInfo = sourceNode.XDocInfo;

				//Remove the pages in the clipboard (if they exist).
				for (var i = 0; i < sourceXDocInfo.XDocument.CDoc.Pages.Count; i++)
				{
					DRClipboard.UpdateClipboard(sourceXDocInfo.ParentFolder, sourceXDocInfo.IndexInFolder, i);
				}

				// This loop runs inside the source loop. On later passes the destination already
				// holds the pages merged before, so those page indices are updated too.
				for (var i = 0; i < destinationXDocInfo.XDocument.CDoc.Pages.Count; i++)
				{
					DRClipboard.UpdateClipboard(destinationXDocInfo.ParentFolder,
						destinationXDocInfo.IndexInFolder, i);
				}

				//Remove the source document from the clipboard (if it exists).
				DRClipboard.UpdateClipboard(sourceXDocInfo.ParentFolder, sourceXDocInfo.IndexInFolder);

				//Remove the destination document from the clipboard (if it exists).
				DRClipboard.UpdateClipboard(destinationXDocInfo.ParentFolder, destinationXDocInfo.IndexInFolder);

				// The merge runs under a wait cursor. When Execute returns false, the source stays
				// selected, the tree is left unchanged, and the loop moves to the next source.
				WaitOperation(() =>
				{
					if (!_mergeDocumentsAction.Execute(destinationXDocInfo, sourceXDocInfo))
					{
						return;
					}

					// Notify all subscribers
					var action = new DocumentMergedAction();
					ActionManager.Perform(action);

					//Remove the selected node operated on from the multi selection list.
					docReviewTree1.SelectedNodes.Remove(sourceNode);
					_treeModel.Merge(sourceNode, destinationNode);
				});
			}

			// This is the destination's last page after all merges. For example, 3 pages plus a
			// 2-page source gives 5 pages and index 4.
			destinationNode.SelectedPageIndex = destinationXDocInfo.PageCount - 1;
			// These refresh steps run after the loop even when no merge succeeded.
			destinationNode.SelectNodeAndImage();
			destinationNode.Expand();
			destinationNode.RefreshPages();

			// Load image thumbnails
			var imageReloader = new ThumbnailLoader(destinationNode);
			// Thumbnails for the destination are reloaded asynchronously, so they may appear after
			// this method returns.
			imageReloader.StartAsyncCurrentNode();

			//Document itself
			destinationNode.DocumentLabelUI.Content = destinationNode.DocumentLabel;
			// Called without an argument, unlike ConfirmDocumentClass, which passes the traversal
			// flag explicitly.
			_treeModel.UpdateProblems();
		}

		private static bool HasDifferentClassnames(IList<DocReviewNode> selectedNodes)
		{
			// The first node is the reference and also compares equal to itself, so a single node
			// never counts as different.
			var referenceClassname = GetClassname(selectedNodes.First());
			return selectedNodes.Select(GetClassname).Any(classname => classname != referenceClassname);
		}

		private static string GetClassname(DocReviewNode selectedNode)
		{
			// An empty extraction class falls back to DocumentClass. A node with extraction class
			// "" and document class "Invoice" therefore reports "Invoice" and matches another node
			// whose extraction class is "Invoice".
			var className = selectedNode.XDocInfo.ExtractionClass;
			if (string.IsNullOrEmpty(className))
			{
				className = selectedNode.DocumentClass;
			}
			return className;
		}

		/// <summary>
		/// Rotates one page and returns its image. The result is null when the rotate action
		/// declines, so callers must handle null. When updateViewer is false, the viewer steps and
		/// the save before rotating are skipped and only the document changes.
		/// </summary>
		private CscImage InternalRotate(CscXDocInfo xDocInfo, int pageIndex, CscRotationInfo eRotation, bool updateViewer = true)
		{
			var xDoc = xDocInfo.XDocument;
			if (updateViewer)
			{
				// The annotation is hidden and the viewer state is written back to the XDoc before
				// the save. This way the rotation starts from the latest annotation edits.
				annotationProvider1.HideAnnotation();
				annotationProvider1.SyncViewerToXDoc(false);

				// Make sure there aren't unsaved changes in the annotation component
				HighAvailability.TryFileOperation(() => xDocInfo.XDocument.Save());
			}

			// Do the actual rotation
			if (!_rotatePageAction.Execute(xDocInfo, pageIndex, eRotation))
			{
				// No action was performed.
				return null;
			}
			// Marked modified only after a successful rotation.
			xDocInfo.SetModified(true);

			var docPage = xDoc.CDoc.Pages[pageIndex];

			var img = (CscImage)docPage.GetImage();

			if (!updateViewer)
			{
				return img;
			}

			// Update the viewer with the rotated image
			if (_showColorImage)
			{
				annotationProvider1.SyncXDocToViewer(xDoc, pageIndex, false);
			}
			else
			{
				var bitonalImg =
					(CscImage)xDoc.CDoc.Pages[pageIndex].GetBitonalImage(_treeModel.Project
						.ColorConversion as CscColorConversion);
				annotationProvider1.SyncXDocToViewer(xDoc, pageIndex, false, (Galtarix.Cascade.XDoc.ICscImage)bitonalImg);
			}

			return img;
		}

		/// <summary>
		/// After-events carry only information and return nothing to the caller.
		/// </summary>
		private void OnAfterCopyDocument(CscXDocInfo pTargetXDocInfo, CscXDocInfo pSrcXDocInfo)
		{
			if (AfterCopyDocument == null)
			{
				return;
			}
			var e = new AfterCopyDocumentEventArgs
			{
				TargetXDocInfo = pTargetXDocInfo,
				SrcXDocInfo = pSrcXDocInfo
			};
			AfterCopyDocument(this, e);
		}

		private void OnBeforeCopyDocument(CscXDocInfo pSrcXDocInfo, ref string sClassName, ref bool bCancel)
		{
			// With no handler attached, the ref arguments are left as passed, so bCancel keeps the
			// caller's value.
			if (BeforeCopyDocument == null)
			{
				return;
			}
			var e = new BeforeCopyDocumentEventArgs();
			e.SrcXDocInfo = pSrcXDocInfo;
			BeforeCopyDocument(this, e);
			bCancel = e.Cancel;
		}

		private void OnAfterCopyPage(CscXDocInfo pTargetXDocInfo, int targetPageIndex, CscXDocInfo pSrcXDocInfo, int srcPageIndex)
		{
			if (AfterCopyPage == null)
			{
				return;
			}
			var e = new AfterCopyPageEventArgs
			{
				TargetXDocInfo = pTargetXDocInfo,
				TargetPageIndex = targetPageIndex
			};
			AfterCopyPage(this, e);
		}

		private void OnBeforeCopyPage(CscXDocInfo pTargetXDocInfo, int targetPageIndex, CscXDocInfo pSrcXDocInfo, int srcPageIndex, ref bool bCancel)
		{
			if (BeforeCopyPage == null)
			{
				return;
			}
			// Handlers see only the source document and page here.
			var e = new BeforeCopyPageEventArgs();
			e.SrcXDocInfo = pSrcXDocInfo;
			e.SrcPageIndex = srcPageIndex;
			BeforeCopyPage(this, e);
			bCancel = e.Cancel;
		}

		private void OnBeforeCopyPageToNewDocument(CscXDocInfo sourceXDocInfo, int sourcePageIndex, CscXFolder targetXFolder, int toDocIndexInFolder, ref string className, ref bool bCancel)
		{
			if (BeforeCopyPageToNewDocument == null)
			{
				return;
			}
			// Handlers get the source page and the target folder position. Only Cancel comes back.
			var e = new BeforeCopyPageToNewDocumentEventArgs
			{
				SourceXDocInfo = sourceXDocInfo,
				SourcePageIndex = sourcePageIndex,
				TargetXfolder = targetXFolder,
				ToDocIndexInFolder = toDocIndexInFolder,
			};
			BeforeCopyPageToNewDocument(this, e);
			bCancel = e.Cancel;
		}

		private void OnAfterCopyPageToNewDocument(CscXDocInfo sourceXDocInfo, int sourcePageIndex, CscXDocInfo newXDocInfo)
		{
			if (AfterCopyPageToNewDocument == null)
			{
				return;
			}
			var e = new AfterCopyPageToNewDocumentEventArgs
			{
				SourceXDocInfo = sourceXDocInfo,
				SourcePageIndex = sourcePageIndex,
				NewXDocInfo = newXDocInfo
			};
			AfterCopyPageToNewDocument(this, e);
		}

		private void OnAfterChangeClass(CscXDocInfo pXDocInfo, string oldClassName)
		{
			if (AfterClassChanged == null)
			{
				return;
			}
			var e = new AfterClassChangedEventArgs
			{
				XDocInfo = pXDocInfo,
				OldClassName = oldClassName
			};
			AfterClassChanged(this, e);
		}

		private void OnBeforeChangeClass(CscXDocInfo pXDocInfo, ref string newClassName, ref bool bCancel)
		{
			if (BeforeClassChanged == null)
			{
				return;
			}
			// A handler may replace NewClassName, and the replacement is written back through the
			// ref argument along with Cancel.
			var e = new BeforeClassChangedEventArgs();
			e.XDocInfo = pXDocInfo;
			e.NewClassName = newClassName;
			BeforeClassChanged(this, e);
			newClassName = e.NewClassName;
			bCancel = e.Cancel;
		}

		private void OnBeforeConfirmClass(CscXDocInfo pXDocInfo, string suggestedClassName, ref bool bCancel)
		{
			if (BeforeClassConfirmed == null)
			{
				return;
			}
			var e = new BeforeClassConfirmedEventArgs
			{
				XDocInfo = pXDocInfo,
				SuggestedClassName = suggestedClassName
			};
			BeforeClassConfirmed(this, e);
			bCancel = e.Cancel;
		}

		private void OnAfterClassConfirmed(CscXDocInfo pXDocInfo)
		{
			if (AfterClassConfirmed == null)
			{
				return;
			}
			var e = new AfterClassConfirmedEventArgs
			{
				XDocInfo = pXDocInfo
			};
			AfterClassConfirmed(this, e);
		}

		/// <summary>
		/// A handler may replace the file name for the new XDocument, and the replacement is
		/// returned through sFilename.
		/// </summary>
		private void OnCreatingNewXDocument(ref string sFilename)
		{
			if (CreatingNewXDocument == null)
			{
				return;
			}
			var e = new CreatingNewXDocumentEventArgs();
			e.XDocFilename = sFilename;
			CreatingNewXDocument(this, e);
			sFilename = e.XDocFilename;
		}

		private void OnAfterMoveDocument(CscXDocInfo pXDocInfo, CscXFolder pTargetXFolder, int targetDocIndex, CscXFolder pSrcXFolder, int srcDocIndex)
		{
			if (AfterMoveDocument == null)
			{
				return;
			}

			var e = new AfterMoveDocumentEventArgs
			{
				movedDocumentIndex = pXDocInfo.GlobalIndex,
				movedXDocInfo = pXDocInfo
			};
			AfterMoveDocument(this, e);
		}

		private void OnBeforeMoveDocument(CscXDocInfo pXDocInfo, CscXFolder pTargetXFolder, int targetDocIndex, CscXFolder pSrcXFolder, int srcDocIndex, ref bool bCancel)
		{
			if (BeforeMoveDocument == null)
			{
				return;
			}

			// The destination entry is read from the target folder at targetDocIndex, which must
			// be a valid index there. The lookup only runs when a handler is attached.
			var e = new BeforeMoveDocumentEventArgs
			{
				srcXDocInfo = pXDocInfo,
				destXDocInfo = pTargetXFolder.DocInfos[targetDocIndex]
			};
			BeforeMoveDocument(this, e);
			bCancel = e.Cancel;
		}

		private void OnAfterMergeDocument(CscXDocInfo pMergedXDocInfo, int mergedPageIndex)
		{
			if (AfterMergeDocument == null)
			{
				return;
			}

			var e = new AfterMergedDocumentEventArgs
			{
				MergedXDocInfo = pMergedXDocInfo,
				MergedPageIndex = mergedPageIndex
			};
			AfterMergeDocument(this, e);
		}

		private void OnBeforeMergeDocument(CscXDocInfo pFirstXDocInfo, CscXDocInfo pSecondXDocInfo, ref bool bCancel)
		{
			if (BeforeMergeDocument == null)
			{
				return;
			}

			// Both documents are passed, and handlers can veto the merge through Cancel.
			var e = new BeforeMergeDocumentEventArgs();
			e.firstXDocInfo = pFirstXDocInfo;
			e.secondXDocInfo = pSecondXDocInfo;
			BeforeMergeDocument(this, e);
			bCancel = e.Cancel;
		}

		private void OnAfterDeleteDocument(CscXFolder pParentXFolder, int deletedDocumentIndex)
		{
			if (AfterDeleteDocument == null)
			{
				return;
			}

			var e = new AfterDeleteEventArgs
			{
				XFolder = pParentXFolder,
				DeletedDocumentIndex = deletedDocumentIndex
			};
			AfterDeleteDocument(this, e);
		}

		private void OnBeforeDeleteDocument(CscXDocInfo pXDocInfo, ref bool bCancel)
		{
			if (BeforeDeleteDocument == null)
			{
				return;
			}

			// The global index is read from the document info at the moment the event is raised.
			var e = new BeforeDeleteDocumentEventArgs
			{
				GlobalIndex = pXDocInfo.GlobalIndex,
				XDocInfo = pXDocInfo
			};
			BeforeDeleteDocument(this, e);
			bCancel = e.Cancel;
		}

		private void OnAfterDeletePage(CscXDocInfo pXDocInfo, int deletedPageIndex)
		{
			if (AfterDeletePage == null)
			{
				return;
			}

			// The same args type serves both the before and the after page-deletion events.
			var e = new DeletePageEventArgs
			{
				XDocInfo = pXDocInfo,
				GlobalIndex = pXDocInfo.GlobalIndex,
				PageIndex = deletedPageIndex
			};
			AfterDeletePage(this, e);
		}

		private void OnBeforeDeletePage(CscXDocInfo pXDocInfo, int pageIndex, ref bool bCancel)
		{
			if (BeforeDeletePage == null)
			{
				return;
			}

			var e = new DeletePageEventArgs
			{
				XDocInfo = pXDocInfo,
				GlobalIndex = pXDocInfo.GlobalIndex,
				PageIndex = pageIndex
			};
			BeforeDeletePage(this, e);
			bCancel = e.Cancel;
		}

		private void OnAfterRotatePage(CscXDocInfo pXDocInfo, int pageIndex, CscRotationInfo eRotationInfo)
		{
			if (AfterRotatePage == null)
			{
				return;
			}

			var e = new RotatePageEventArgs
			{
				XDocInfo = pXDocInfo,
				rotatedPageIndex = pageIndex,
				rotation = eRotationInfo
			};
			AfterRotatePage(this, e);
		}

		private void OnBeforeRotatePage(CscXDocInfo pXDocInfo, int pageIndex, CscRotationInfo eRotationInfo, ref bool bCancel)
		{
			if (BeforeRotatePage == null)
			{
				return;
			}

			// The before and after rotation events share the same args type and fields, and only
			// the before event reads Cancel back.
			var e = new RotatePageEventArgs
			{
				XDocInfo = pXDocInfo,
				rotatedPageIndex = pageIndex,
				rotation = eRotationInfo
			};
			BeforeRotatePage(this, e);
			bCancel = e.Cancel;
		}

		private void OnAfterSplitDocument(CscXDocInfo pFirstXDocInfo, CscXDocInfo pSecondXDocInfo)
		{
			if (AfterSplitDocument == null)
			{
				return;
			}

			var e = new AfterSplitDocumentEventArgs
			{
				firstXDocInfo = pFirstXDocInfo,
				secondXDocInfo = pSecondXDocInfo
			};
			AfterSplitDocument(this, e);
		}

		private void OnBeforeSplitDocument(CscXDocInfo pSrcXDocInfo, int pageIndex, ref string sClassName, ref bool bCancel)
		{
			if (BeforeSplitDocument == null)
			{
				return;
			}

			// Handlers get the source document and page index. Only Cancel is returned.
			var e = new BeforeSplitDocumentEventArgs
			{
				XDocInfo = pSrcXDocInfo,
				pageIndex = pageIndex
			};
			BeforeSplitDocument(this, e);
			bCancel = e.Cancel;
		}

		private void OnDeleteXDocument(string xdocfilename,Operation op, BatchOperationInfo info)
		{
			if (DeleteXDocument == null)
			{
				return;
			}

			// Handlers receive only the file path.
			var e = new DeleteXDocumentEventArgs { XDCFilePath = xdocfilename };
			DeleteXDocument(this, e);
		}

		private void OnSaveRootXFolder(CscXFolder oRootXFolder)
		{
			if (SaveRootXFolder == null)
			{
				return;
			}

			var e = new SaveXFolderEventArgs
			{
				XFolder = _treeModel.XFolder
			};
			SaveRootXFolder(this, e);
		}

		private void OnSaveXDocument(CscXDocInfo oXDocInfo)
		{
			if (SaveXDocument == null)
			{
				return;
			}

			var e = new SaveXDocumentEventArgs
			{
				XDocInfo = oXDocInfo
			};
			SaveXDocument(this, e);
		}

		private void OnRenameXDocument(CscXDocInfo oXDocInfo, ref string sNewFilename)
		{
			if (RenameXDocument == null)
			{
				return;
			}

			// A handler may replace the new file name, and the replacement is returned through
			// sNewFilename.
			var e = new RenameXDocumentEventArgs
			{
				xDocInfo = oXDocInfo,
				newFilename = sNewFilename
			};
			RenameXDocument(this, e);
			sNewFilename = e.newFilename;
		}

		private void OnBeforeMovePage(CscXDocInfo pTargetXDocInfo, int targetPageIndex, CscXDocInfo pSrcXDocInfo, int srcPageIndex, ref bool bCancel)
		{
			if (BeforeMovePage == null)
			{
				return;
			}

			// Both ends of the move are passed so handlers can veto it through Cancel.
			var e = new BeforeMovePageEventArgs
			{
				sourceXDocInfo = pSrcXDocInfo,
				sourcePageIndex = srcPageIndex,
				targetXDocInfo = pTargetXDocInfo,
				targetPageIndex = targetPageIndex
			};
			BeforeMovePage(this, e);
			bCancel = e.Cancel;
		}

		private void OnAfterMovePage(CscXDocInfo pTargetXDocInfo, int targetPageIndex, CscXDocInfo pSrcXDocInfo, int srcPageIndex)
		{
			if (AfterMovePage == null)
			{
				return;
			}

			var e = new AfterMovePageEventArgs
			{
				sourceXDocInfo = pSrcXDocInfo,
				sourcePageIndex = srcPageIndex,
				targetXDocInfo = pTargetXDocInfo,
				targetPageIndex = targetPageIndex
			};
			AfterMovePage(this, e);
		}


		private void WaitOperation(Action longLastingAction)
		{
			// Runs the action synchronously on the calling thread with the wait cursor shown, then
			// puts back the cursor that was active before. A null action runs nothing.
			var previousCusor = Cursor;
			Cursor = Cursors.WaitCursor;
			longLastingAction?.Invoke();
			Cursor = previousCusor;
		}

		private T WaitOperation<T>(Func<T> longLastingFunc)
		{
			// Returns default(T) when no function is given.
			var result = default(T);
			var previousCusor = Cursor;
			Cursor = Cursors.WaitCursor;
			if (longLastingFunc != null)
			{
				result = longLastingFunc();
			}
			Cursor = previousCusor;
			return result;
		}

		#endregion
	}
}
