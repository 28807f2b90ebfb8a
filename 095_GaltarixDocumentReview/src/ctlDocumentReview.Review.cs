using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Forms;
using System.Windows.Input;
using Infragistics.Win;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinDock;
using Galtarix.Annotations.Components;
using Galtarix.Cascade.Extensions;
using Galtarix.Cascade.Image;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.DocumentReview.Classes;
using Galtarix.DocumentReview.Interfaces;
using Galtarix.DocumentReview.Properties;
using Galtarix.Memphis.Extensions;
using Galtarix.Memphis.Forms.ViewerExtension;
using Galtarix.Memphis.Viewer;
using Galtarix.Mailroom.BatchEditing;
using Galtarix.Mailroom.BatchEditing.DocReview;
using Galtarix.Mailroom.BatchEditing.Templates;
using Galtarix.Shared;
using Galtarix.Transformation.Shared;

namespace Galtarix.DocumentReview
{
	public partial class ctlDocumentReview : UserControl, IUserSettingsProvider, IService
	{
		#region Events

		public event EventHandler DocumentSelectionChanged;
		public event EventHandler PageSelectionChanged;
		public event EventHandler DocumentExpanded;
		public event EventHandler DocumentCollapsed;
		public event EventHandler DocumentDeselected;
		public event DocumentRejectedEventHandler RejectDocument;
		public event DocumentRejectedEventHandler RejectDocumentWithoutDialog;
		public event DocumentRejectedEventHandler UnRejectDocument;
		public event EventHandler ProblemChanged;
		public event EventHandler DocumentForcedValid;
		public event EventHandler DocumentUnForcedValid;
		public event EventHandler FolderForcedValid;
		public event EventHandler FolderUnForcedValid;
		public event EventHandler<KeyPressedEventArgs> KeyPressed;
		public event UnhandledExceptionEventHandler UnhandledException;
		public event EventHandler AfterAnnotationAdded;
		public event DocumentConsistencyCheckedEventHandler DocumentConsistencyChecked;
		public event EventHandler<SaveXFolderEventArgs> BatchConsistencyChecked;
		public event EventHandler UpdateMenu;

		#endregion

		#region Members

		private string _msgBoxTitle = string.Empty;
		private bool _showColorImage = true;
		private bool _immediateControlInitialization = true;

		#endregion

		#region Menu

		public bool EnableMergeToPrevious
		{
			get
			{
				// The first document cannot merge into a previous one. The Any check guarantees
				// that a document node exists, so First does not throw.
				return IsRestructureEnabled
						&& !IsPageStructureReadOnly
						&& GetSelectedNodes().OfType<DocReviewNode>().Any()
						&& !GetSelectedNodes().Contains(_treeModel.Nodes.OfType<DocReviewNode>().First());
			}
		}
		public bool EnableMarkDocument
		{
			get
			{
				return ShouldPropertyBeEnabled(node => node.IsMarkMode);
			}
		}

		/// <summary>
		/// This is used for multi-selection menu items. With one node or none selected the item is
		/// off; otherwise the first selected document decides for all of them.
		/// </summary>
		private bool ShouldPropertyBeEnabled(Func<DocReviewNode, bool> getPropertyValueFunc)
		{
			// The property should be only enabled if more than 1 nodes are selected else hidden.
			if (GetSelectedNodes().Count() <= 1)
			{
				return false;
			}

			// For multiple selection it is checked whether first node has property value true. 
			var node = GetSelectedNodes().OfType<DocReviewNode>().FirstOrDefault();
			return node != null && getPropertyValueFunc(node);
		}

		public bool EnableMarkMode
		{
			get
			{
				return GetSelectedNodes().Any();
			}
		}

		/// <summary>
		/// Moves apply to exactly one selected document and mirror the visibility of the matching
		/// context-menu item on that node.
		/// </summary>
		public bool EnableMoveToBeginDocument
		{
			get
			{
				var selectedNodes = GetSelectedNodes().OfType<DocReviewNode>().ToList();

				if ( selectedNodes.Count != 1 )
				{
					return false;
				}

				return selectedNodes.First().MoveToBeginMenuItem.Visibility == Visibility.Visible;
			}
		}

		public bool EnableMoveUpDocument
		{
			get
			{
				var selectedNodes = GetSelectedNodes().OfType<DocReviewNode>().ToList();

				if ( selectedNodes.Count != 1 )
				{
					return false;
				}

				return selectedNodes.First().MoveUpMenuItem.Visibility == Visibility.Visible;
			}
		}

		public bool EnableMoveDownDocument
		{
			get
			{
				var selectedNodes = GetSelectedNodes().OfType<DocReviewNode>().ToList();

				if ( selectedNodes.Count != 1 )
				{
					return false;
				}

				return selectedNodes.First().MoveDownMenuItem.Visibility == Visibility.Visible;
			}
		}

		public bool EnableMoveToEndDocument
		{
			get
			{
				var selectedNodes = GetSelectedNodes().OfType<DocReviewNode>().ToList();

				if ( selectedNodes.Count != 1 )
				{
					return false;
				}

				return selectedNodes.First().MoveToEndMenuItem.Visibility == Visibility.Visible;
			}
		}

		public bool EnableRotatePage
		{
			get
			{
				return GetSelectedNodes().Count() == 1;
			}
		}

		public bool SuppressEnterKeyPress
		{
			set
			{
				_suppressEnterKeyPress = value;
			}
		}

		public bool SuppressPageUpKeyPress
		{
			set
			{
				_suppressPageUpKeyPress = value;
			}
		}

		public bool SuppressPageDownKeyPress
		{
			set
			{
				_suppressPageDownKeyPress = value;
			}
		}

		#endregion

		#region Auto Navigation
		/// <summary>
		/// Suppress auto navigation for one time
		/// </summary>
		public static bool SupressAutoNavigation { get; set; }
		#endregion

		#region Problem Automation

		/// <summary>
		/// When a class change works to resolve a rule, option to ignore subsequent changes
		/// required to resolve the rule violation.
		/// </summary>
		public bool IgnoreClassChanges { get; set; }

		/// <summary>
		/// When an XFolder is loaded, option to display documents with problems or collapsed.
		/// </summary>
		public BatchSettings.DocumentDisplayBehaviour ExpandProblemsOnLoad { get; set; }

		#endregion

		/// <summary>
		/// Initializes a new instance of the ctlDocumentReview class.
		/// </summary>
		public ctlDocumentReview()
		{
			InitializeComponent();

			UnhandledExceptionCatcher.UnhandledException += ctlDocumentReview_UnhandledExceptionHandler;
			// Exceptions raised on the WPF tree's dispatcher are routed to the shared catcher,
			// which this control subscribes to above.
			docReviewTree1.Dispatcher.UnhandledException += UnhandledExceptionCatcher.CatchExceptions;

			_treeModel = new DocReviewTreeModel();

			docReviewTree1.UpdateMenu += docReviewTree1_UpdateMenu;
			docReviewTree1.UpdateImageViewer += docReviewTree_PageSelectionChangedHandler;
			docReviewTree1.DocumentSelectionChanged += docReviewTree_DocumentSelectionChangedHandler;
			docReviewTree1.DocumentCollapsed += docReviewTree_DocumentCollapsedHandler;
			docReviewTree1.DocumentExpanded += docReviewTree_DocumentExpandedHandler;
			docReviewTree1.DocumentDeselected += docReviewTree_DocumentDeselectedHandler;
			docReviewTree1.ContextMenuChangeClassSelected += docReviewTree_ContextMenuChangeClassSelected;
			docReviewTree1.DocumentClassChanged += docReviewTree_DocumentClassChangedHandler;

			_treeModel.ProblemsUpdated += docReviewModel_ProblemsUpdated;
			_treeModel.BeforeProblemsUpdated += docReviewModel_BeforeProblemsUpdated;
			_treeModel.UpdateConsistencyRules += docReviewModel_UpdateConsistencyRules;

			docReviewTree1.DocumentClassConfirmed += docReviewTree_DocumentClassConfirmed;
			docReviewTree1.RejectDocument += docReviewTree_RejectDocument;
			docReviewTree1.UnRejectDocument += docReviewTree_UnRejectDocument;
			docReviewTree1.ForceDocument += docReviewTree_ForceDocument;
			docReviewTree1.UnForceDocument += docReviewTree_UnForceDocument;
			docReviewTree1.ForceFolder += docReviewTree_ForceFolder;
			docReviewTree1.UnForceFolder += docReviewTree_UnForceFolder;
			docReviewTree1.DeleteDocument += docReviewTree1_DeleteDocument;
			docReviewTree1.DeletePage += docReviewTree1_DeletePage;
			docReviewTree1.DataDrop += docReviewTree_DataDrop;

			// lblProblem changed events
			lblProblem.TextChanged += lblProblem_AdjustFont;
			lblProblem.SizeChanged += lblProblem_AdjustFont;

			// MergeDocument
			docReviewTree1.SplitBeforeCurrentPage += docReviewTree1_SplitBeforeCurrentPage;
			docReviewTree1.MergeToPrevious += docReviewTree1_MergeToPrevious;
			docReviewTree1.MergeSelected += docReviewTree1_MergeSelected;

			// MoveDocument
			docReviewTree1.MoveToBegin += docReviewTree1_MoveToBegin;
			docReviewTree1.MoveUp += docReviewTree1_MoveUp;
			docReviewTree1.MoveDown += docReviewTree1_MoveDown;
			docReviewTree1.MoveToEnd += docReviewTree1_MoveToEnd;

			// Keyboard support
			docReviewTree1.KeyPressed += docReviewTree1_KeyPressed;
			docReviewTree1.CopyDocument += docReviewTree1_CopyDocument;
			docReviewTree1.CopyPage += docReviewTree1_CopyPage;
			docReviewTree1.CopyPageToNewDocument += docReviewTree1_CopyPageToNewDocument;
			docReviewTree1.Paste += docReviewTree1_Paste;

			// Move Page
			docReviewTree1.MovePageToBegin += docReviewTree1_MovePageToBegin;
			docReviewTree1.MovePageLeft += docReviewTree1_MovePageLeft;
			docReviewTree1.MovePageRight += docReviewTree1_MovePageRight;
			docReviewTree1.MovePageToEnd += docReviewTree1_MovePageToEnd;

			ctlDocViewer.Appearance = Galtarix.Memphis.Viewer.MpsViewAppearance.mpsFlat;
			ctlDocViewer.BorderStyle = Galtarix.Memphis.Viewer.MpsViewBorderStyle.mpsNoBorder;
			ctlDocViewer.AllowAnnotationDeletion = true;
			ctlDocViewer.AllowAnnotationSelection = true;
			ctlDocViewer.AllowAnnotationMove = true;
			_docViewer = ctlDocViewer;

			lblProblem.Text = string.Empty;

			// Only the first instance registers itself. Later instances leave the provider already
			// in the locator in place.
			if (!ServiceLocator.ContainsService(typeof(IUserSettingsProvider)))
			{
				ServiceLocator.AddService<IUserSettingsProvider>(this);
			}
		}

		// Raise the necessary event from the docReviewTree1 events to validate menu and 
		// toolbar commands.
		private void docReviewTree1_UpdateMenu(object sender, EventArgs eventArgs)
		{
			// The tree's sender and arguments are passed on unchanged.
			if (UpdateMenu != null)
			{
				UpdateMenu(sender, eventArgs);
			}
		}

		public void EnableAnnotationInsertion()
		{
			annotationProvider1.InsertOneAnnotationByUserClick();
		}

		public void DisableAnnotationInsertion()
		{
			annotationProvider1.StopInserting();
		}

		public void AnnotationViewState(bool bShow)
		{
			if (bShow == true)
				annotationProvider1.ShowAll();
			else
				annotationProvider1.HideAll();
		}

		public void UnRejectSelectedDocument()
		{
			List<INode> nodes = GetSelectedNodes().ToList();

			if (!nodes.Any())
				return;

			foreach (var node in nodes.OfType<DocReviewNode>())
			{
				int globalIndex = node.GlobalIndex;

				var args = new DocumentRejectedEventArgs { GlobalIndex = globalIndex, XDocInfo = node.XDocInfo };
				if ( UnRejectDocument != null )
				{
					// The global index is passed as the sender. There is no cancel check here, so
					// every selected document is unrejected.
					UnRejectDocument(globalIndex, args);
				}

				// Unrejecting now.
				_treeModel.UnRejectDocument(node);
				// Put undo action in place.
				var action = new DocumentUnRejectedAction(globalIndex);
				ActionManager.Perform(action);
			}

			// Problems are recomputed once after the loop rather than once per document.
			_treeModel.UpdateProblems(false);
		}

		public void FloatDocument()
		{
			if (DocumentWindow == null)
			{
				DocumentWindow = new frmDocument();
			}
			if (ParentForm != null)
			{
				ParentForm.AddOwnedForm(DocumentWindow);
			}
			//float the document viewer
			_docViewer = DocumentWindow.GetViewer();

			DocumentWindow.ViewerClosed += m_oDocumentWindow_ViewerClosed;
			_docViewer.Visible = true;

			//hide the docking window
			ultraDockManager1.PaneFromControl(PanelViewer).Close();
			DocumentWindow.Start(ctlDocViewer, PanelViewer.Width, PanelViewer.Height, _docViewer.AllowInsert);
		}

		public void DockDocument()
		{
			if (DocumentWindow == null)
			{
				return;
			}
			DocumentWindow.Close();
		}

		private void m_oDocumentWindow_ViewerClosed(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// State is copied from the floating viewer back to the docked one before _docViewer is
			// switched, so page, zoom and scroll position survive docking.
			ctlDocViewer.Document = _docViewer.Document;
			ctlDocViewer.DisplayPage = _docViewer.DisplayPage;
			ctlDocViewer.ZoomStep = _docViewer.ZoomStep;
			ctlDocViewer.ScrollTo(_docViewer.ScrollOffsetX, _docViewer.ScrollOffsetY);

			//dock the document viewer
			_docViewer = ctlDocViewer;
			_docViewer.Visible = true;

			//dock the viewer
			ultraDockManager1.PaneFromControl(PanelViewer).Show();
			_docViewer.Refresh();
		}

		public void CanRejectUnreject(out bool canReject, out bool canUnreject)
		{
			docReviewTree1.CanRejectUnreject(out canReject, out canUnreject);
		}

		public void RejectSelectedDocument()
		{
			var nodes = GetSelectedNodes().ToList();

			if (!nodes.Any())
				return;

			// One args object is shared by all selected documents. The reason set for the first
			// document is therefore passed on to the later ones unless a handler changes it.
			var args = new DocumentRejectedEventArgs();
			bool first = true;

			foreach (var node in nodes.OfType<DocReviewNode>())
			{
				if (args.Cancel)
					return;
				// Set up args.
				int globalIndex = node.GlobalIndex;
				args.GlobalIndex = globalIndex;
				args.XDocInfo = node.XDocInfo;
				// Reject process uses xml application dialog for first - makes sense mostly for image only process.
				if (first)
				{
					if (RejectDocument != null)
					{
						RejectDocument(globalIndex, args);
					}
				}
				else
				{
					if (RejectDocumentWithoutDialog != null)
					{
						RejectDocumentWithoutDialog(globalIndex, args);
					}
				}

				// Cancelling stops the loop. Documents rejected in earlier iterations stay
				// rejected, with their undo actions already recorded.
				if (args.Cancel)
				{
					break;
				}

				_treeModel.RejectDocument(node);

				// Add a rejection action.
				var action = new DocumentRejectedAction(globalIndex, args.RejectionReason);
				ActionManager.Perform(action);
				first = false;
			}
			_treeModel.UpdateProblems(false);
		}

		public void InitOEM(string sMsgBoxTitle, string sPrivateFolder)
		{
			_msgBoxTitle = sMsgBoxTitle;
			_treeModel.MessageBoxTitle = sMsgBoxTitle;
			annotationProvider1.MessageBoxCaption = sMsgBoxTitle;
		}

		public void ReviewBatch(CscXFolder xFolder, int[] rejectedGlobalIndexes)
		{
			ReviewBatch(xFolder);
			foreach (var index in rejectedGlobalIndexes)
			{
				// Rejected flags are applied only after the batch is loaded, because the nodes
				// exist only once InitialiseTree has run.
				_treeModel.NodeFromGlobalIndex(index).IsRejected = true;
			}
		}

		public void ReviewBatch(CscXFolder xFolder)
		{
			_loading = true;

			// Delete all BC files during loading, to work around problem where this is
			// only done partially after BC copy-n-paste scenario which can lead to
			// corruption of .arc file and consequent ReviewNG crash.
			// Callign _docRev.Clipboard_Delete would be more elegant, but more complex.
			DRClipboard.Delete();
			Galtarix.DocumentReview.Classes.ClipboardExtensions.ClearIDs();

			// The model must be filled before StartReview, which throws when it has no nodes.
			_treeModel.InitialiseTree(xFolder);

			// Notify the stats manager that the batch being open should signal the stats recording.
			ActionManager.StatisticsManager.BatchOpened(xFolder);

			// By default load all components.  This is kept because SetXFolder will probably ultimately
			// load tables etc most of the time.  This should be set in the customers main app - it will
			// stop allthe controls like doc review/TNM/DNM/annotations appearing when they are loaded
			// before XFolder is set.
			if (_immediateControlInitialization)
			{
				StartReview();
			}

			_loading = false;
		}

		public void SortDocuments(params string[] classNameListFromScript)
		{
			List<string> classNames = _treeModel.DocumentClassNames;
			// Has an array of classnames been passed in?
			if (classNameListFromScript.Length > 0)
			{
				// reorder this list, keeping any unlisted documents in their sorted order at 
				// the end of the list.
				List<string> list = new List<string>();

				foreach (string className in classNameListFromScript)
				{
					// Names are matched ignoring case and stored in the model's own spelling.
					// Unknown names are dropped and repeats are kept once. For the script list
					// Letter, invoice, LETTER, the result is Letter, Invoice when both classes
					// exist.
					int index = classNames.FindIndex(x => (x.Equals(className, StringComparison.OrdinalIgnoreCase)));
					if ((index != -1) && !list.Contains(classNames[index], StringComparer.OrdinalIgnoreCase))
					{
						list.Add(classNames[index]);
					}
				}

				SortDocumentsByClassName(list);
			}
			else
			{
				// alphabetical
				classNames.Sort();
				// With no script list, the default string comparison sets the order.
				SortDocumentsByClassName(classNames);
			}

			// Update the viewer
			docReviewTree1.Nodes = _treeModel.Nodes;
			// Move the selection to the first problem item in the list.
			SelectFirstProblemItemFromTreeView();
			docReviewTree1.Focus();
		}

		private void SortDocumentsByClassName( List <string> classNameList )
		{
			// Save the batch node.
			INode batchNode = _treeModel.Nodes.FirstOrDefault();
			_treeModel.Nodes.Remove(batchNode);
			// Since the batch node is always zero, the rest of nodes will be from 1 to n, where n is the number of document nodes.
			int newIndex = 0;
			// OrderBy is stable. Documents of the same class keep their current relative order,
			// and so do classes missing from the list, which all share the key int.MaxValue. For
			// the list Invoice, Letter and documents Memo, Letter, Invoice, the result is Invoice,
			// Letter, Memo. Every node other than the removed batch node must be a DocReviewNode,
			// or the cast throws.
			var newOrder = new ObservableCollection<INode>(_treeModel.Nodes.OrderBy(x => {
				int index = classNameList.IndexOf(((DocReviewNode)x).DocumentClass);

				// If the document class is not found but there are still documents there, they should be going at the bottom of the list.
				if ( index >= 0 )
				{
					return index;
				}

				return int.MaxValue;
			}));

			//Since Nodes collection is modified when the MoveAction is executed all the actions will be removed if all of them are executed.
			//Since we only want to record the reordering we create a ActionList which we first disable event handlers for and then move the nodes. 
			bool executeEventHandlers = _moveDocumentAction.ExecuteEventHandlers;
			_moveDocumentAction.ExecuteEventHandlers = false;
			try
			{
				foreach (var node in newOrder.ToList())
				{
					var docNode = node as DocReviewNode;
					if (docNode != null)
					{
						_moveDocumentAction.Execute(docNode.XDocInfo, _treeModel.XFolder, newIndex);
					}

					// newIndex counts every sorted node, not only document nodes, so it always
					// equals the node's position in newOrder.
					newIndex++;
				}
			}
			finally
			{
				// The flag is restored in finally so a failing move does not leave the shared move
				// action with its handlers switched off.
				_moveDocumentAction.ExecuteEventHandlers = executeEventHandlers;
			}

			// Return the batch node in the correct position.
			newOrder.Insert(0, batchNode);
			_treeModel.UpdateNodesAfterSorting(newOrder);
		}

		public void StartReview()
		{
			_loading = true;

			if (_treeModel == null || _treeModel.Nodes == null)
			{
				throw new InvalidOperationException("Batch must be loaded by ReviewBatch.");
			}

			// Load the tree from the model, expanding/collapsing as required
			// The expansion/collapsing must be applied within the ctlDocReview - it's responsibility, not the control
			docReviewTree1.Nodes = _treeModel.Nodes;
			if (ExpandProblemsOnLoad == BatchSettings.DocumentDisplayBehaviour.ExpandProblemsOnLoad)
			{
				_treeModel.ExpandProblemDocuments();
			}
			else if (ExpandProblemsOnLoad == BatchSettings.DocumentDisplayBehaviour.ExpandAllOnLoad)
			{
				_treeModel.ExpandAll();
			}

			// Move the selection to the first problem item in the list.
			SelectFirstProblemItemFromTreeView();

			InitBatchEditingActions(_treeModel.Project, XFolder);

			docReviewTree1.Focus();
			_loading = false;
		}

		/// <summary>
		/// This method set focus on TreeView and its first element.
		/// </summary>
		private void SelectFirstProblemItemFromTreeView()
		{
			// Single selection is forced. If no document has a problem, the first document is
			// selected.
			docReviewTree1.SelectionType = DocReviewTree.SelectionMode.Single;
			docReviewTree1.SelectTreeViewItem(_treeModel.GetFirstProblemNode() ?? _treeModel.GetFirstDocument());
		}

		public int GotoDocument(GotoOptions go)
		{
			// If single document is selected, it should go up/down relative document else leave it as is.
			switch (go)
			{

				case GotoOptions.GoNext:
					{
						// At the last document the model returns the current item, so nothing is
						// reselected and the current index comes back unchanged.
						var node = _treeModel.GetNextDocument(docReviewTree1.SelectedItem);
						if (node.Equals(docReviewTree1.SelectedItem))
							return docReviewTree1.SelectedIndex;

						docReviewTree1.SelectTreeViewItem(node);
						if (node is DocReviewNode)
							(node as DocReviewNode).SelectNodeAndImage( true );

						return docReviewTree1.SelectedIndex;
					}
				case GotoOptions.GoPrevious:
					{
						var node = _treeModel.GetPreviousDocument(docReviewTree1.SelectedItem);
						if (node.Equals(docReviewTree1.SelectedItem))
							return docReviewTree1.SelectedIndex;

						docReviewTree1.SelectTreeViewItem(node);
						if (node is DocReviewNode)
							(node as DocReviewNode).SelectNodeAndImage( true );

						return docReviewTree1.SelectedIndex;
					}
				case GotoOptions.GoFirst:
					{
						// The batch must hold at least one document, because node is used without
						// a null check.
						var node = _treeModel.GetFirstDocument();
						docReviewTree1.SelectTreeViewItem(node);
						node.SelectNodeAndImage(true);
						return docReviewTree1.SelectedIndex;
					}
				case GotoOptions.GoLast:
					{
						var node = _treeModel.GetLastDocument();
						docReviewTree1.SelectTreeViewItem(node);
						node.SelectNodeAndImage(true);
						return docReviewTree1.SelectedIndex;
					}
				case GotoOptions.GoToParentFolder:
					{
						// Nothing moves when no node is selected.
						if (!IsDocumentSelected())
						{
							return docReviewTree1.SelectedIndex;
						}

						var node = _treeModel.GetParentFolder(docReviewTree1.SelectedItem);
						docReviewTree1.SelectTreeViewItem(node);
						return docReviewTree1.SelectedIndex;
					}
				case GotoOptions.GoToNextProblem:
					{
						var node = _treeModel.GetNextProblemDocument(docReviewTree1.SelectedItem);
						// -1 means no further problem document exists in that direction, and the
						// selection is left as is.
						if (node == null)
						{
							return -1;
						}
						else
						{
							docReviewTree1.SelectTreeViewItem(node);
						}
						return docReviewTree1.SelectedIndex;
					}
				case GotoOptions.GoToPreviousProblem:
					{
						var node = _treeModel.GetPreviousProblemDocument(docReviewTree1.SelectedItem);
						if (node == null)
						{
							return -1;
						}
						else
						{
							docReviewTree1.SelectTreeViewItem(node);
						}
						return docReviewTree1.SelectedIndex;
					}
			}
			return docReviewTree1.SelectedIndex;
		}

		public int NumberOfProblems()
		{
			return _treeModel.NumberOfProblems;
		}

		public void CloseProject()
		{
			// Clear the treemodel
			_treeModel.CloseProject();
			// Clear the reviewtree
			docReviewTree1.ClearNodes();
			lblProblem.Text = string.Empty;
			ctlDocViewer.Clear();
		}

		/// <summary>
		/// This method will return dictionary of document review session with number of document
		/// changed, number of pages deleted, number of annotations added and the time it took to 
		/// review the document
		/// </summary>
		/// <returns> Key_Value Collection</returns>
		public NameValueCollection GetBatchCloseStats()
		{
			// Notify the stats manager that the batch being closed should signal the stats recording.
			ActionManager.StatisticsManager.BatchClosed();
			// BatchClosed is signalled before the session statistics are read.
			return ActionManager.StatisticsManager.GetSessionStatistics();
		}

		public void CloseXFolder()
		{
			// The thumbnail loader is stopped before any nodes are cleared.
			if (this.docReviewTree1.ThumbnailLoader != null)
			{
				this.docReviewTree1.ThumbnailLoader.StopWait();
			}

			// Clear the reviewtree first so that treeNodes are released.  The tree can hold onto thumbnails.
			docReviewTree1.ClearNodes();
			// Clear the treemodel
			_treeModel.CloseXFolder();
			// Clear the viewer
			_docViewer.Document = null;
			lblProblem.Text = string.Empty;
			ctlDocViewer.Clear();

			// and make sure they're all released in a timely fashion.
			GC.Collect();
			// Waiting after the collection lets finalizable objects freed by it finish before this
			// method returns.
			GC.WaitForPendingFinalizers();
		}

		#region Methods

		public bool Init(CscProject cscProject)
		{
			// An unlicensed control returns false and leaves the project unset.
			var isLicensed = CheckControlLicense();

			if (!isLicensed)
			{
				return false;
			}

			_treeModel.SetProject(cscProject);
			return true;
		}

		public void ViewerZoomOut()
		{
			_docViewer.ZoomOut();
		}

		public void ViewerZoomIn()
		{
			_docViewer.ZoomIn();
		}

		public void ViewerZoomMode(MpsZoomMode zoomMode)
		{
			_docViewer.ZoomMode = zoomMode;
		}

		public bool IsDocumentSelected()
		{
			return GetSelectedNodes().Any();
		}

		public bool IsRejectedDocumentSelected()
		{
			// With several documents selected, only the first one decides.
			List<DocReviewNode> list = docReviewTree1.GetSelectedNodes().OfType<DocReviewNode>().ToList();

			if (!list.Any())
			{
				return false;
			}

			return list.First().IsRejected;
		}

		public bool IsForcableFolderSelected()
		{
			DocReviewBatchNode node;
			try
			{
				node = docReviewTree1.SelectedItem as DocReviewBatchNode;
			}
			catch
			{
				return false;
				//swallow, because it will throw while IGNORING the ticket for some reason.
			}
			if (node != null)
			{
				return node.IsForceable;
			}

			return false;
		}

		public bool IsForcedFolderSelected()
		{
			DocReviewBatchNode node;
			try
			{
				node = docReviewTree1.SelectedItem as DocReviewBatchNode;
			}
			catch
			{
				return false;
				//swallow, because it will throw while IGNORING the ticket for some reason.
			}
			if (node != null)
			{
				return node.IsForced;
			}

			return false;
		}

		public bool IsForcableDocumentSelected()
		{
			DocReviewNode node;
			try
			{
				node = docReviewTree1.SelectedItem as DocReviewNode;
			}
			catch
			{
				return false;
				//swallow, because it will throw while IGNORING the ticket for some reason.
			}
			if (node != null)
			{
				return node.IsForceable;
			}

			return false;
		}

		public bool IsForcedDocumentSelected()
		{
			DocReviewNode node;
			try
			{
				node = docReviewTree1.SelectedItem as DocReviewNode;
			}
			catch
			{
				return false;
				//swallow, because it will throw while IGNORING the ticket for some reason.
			}
			if (node != null)
			{
				return node.IsForced;
			}

			return false;
		}

		public void UpdateProblemText(INode node)
		{
			lblProblem.Text = DocReviewTreeModel.GetProblemString(node);
		}

		public void UpdateProblemToolTip(INode node)
		{
			// Only document and batch nodes receive the problem text; any other node type is
			// ignored.
			string problem = DocReviewTreeModel.GetProblemString(node);

			var docReviewNode = node as DocReviewNode;
			if (docReviewNode != null)
			{
				docReviewNode.ProblemText = problem;
				return;
			}

			var docReviewBatchNode = node as DocReviewBatchNode;
			if (docReviewBatchNode != null)
			{
				docReviewBatchNode.ProblemText = problem;
				return;
			}
		}

		#endregion

		#region Private routines

		internal static bool IsTiff(CscImageFileFormat eImgFileFormat)
		{
			// Any format not listed here returns false.
			switch (eImgFileFormat)
			{
				case CscImageFileFormat.eCscImageFileFormatTIFF_UNCOMPRESSED:
				case CscImageFileFormat.eCscImageFileFormatTIFF_1D:
				case CscImageFileFormat.eCscImageFileFormatTIFF_2D:
				case CscImageFileFormat.eCscImageFileFormatTIFF_GIV:
				case CscImageFileFormat.eCscImageFileFormatTIFF_GROUP4:
				case CscImageFileFormat.eCscImageFileFormatTIFF_JPEG_411:
				case CscImageFileFormat.eCscImageFileFormatTIFF_JPEG_422:
				case CscImageFileFormat.eCscImageFileFormatTIFF_LZW:
					return true;
			}
			return false;
		}

		/// <summary>
		/// Takes 'testpage1.tif' and returns 'testpage1_1.tif' taking into account an existing file
		/// </summary>
		public string GetCopiedPageName(string sImageFilename)
		{
			string sNewName = sImageFilename;
			int i = 1;

			// If the name is free, it is returned unchanged. Each retry builds on the previous
			// candidate, so when testpage1.tif and testpage1_1.tif both exist the result is
			// testpage1_1_2.tif.
			while (File.Exists(sNewName) == true)
			{
				sNewName = Path.Combine(Path.GetDirectoryName(sNewName), Path.GetFileNameWithoutExtension(sNewName) + "_" + i.ToString() + Path.GetExtension(sNewName));
				i = i + 1;
			}

			return sNewName;
		}

		public DocReviewNode GetDocumentByIndex(int index)
		{
			if (_treeModel.Nodes == null)
			{
				return null;
			}

			// Node 0 is the batch node, so document index n sits at Nodes[n + 1]. With a batch
			// node and two documents, Count is 3: index 1 returns Nodes[2], and index 2 returns
			// null.
			if (_treeModel.Nodes.Count <= index + 1)
			{
				return null;
			}

			return _treeModel.Nodes[index + 1] as DocReviewNode;
		}

		public CscXDocInfo GetXDocInfoByIndex(int index)
		{
			if (_treeModel.Nodes == null)
			{
				return null;
			}
			// This uses the same offset of one past the batch node. The indexer and cast are not
			// range-checked here, so index must name an existing document.
			var node = (DocReviewNode)_treeModel.Nodes[index + 1];
			return node.XDocInfo;
		}

		public bool DocumentCopyStatusIsToCopyPage(int index)
		{
			// The null check comes first so an out-of-range index yields false instead of
			// throwing.
			return GetDocumentByIndex(index) != null && GetDocumentByIndex(index).UserActed;
		}

		#endregion
	}
}
