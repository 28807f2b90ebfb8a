/*
 * Lets the review tree's commands force or unforce documents and batch folders as valid, merge
 * documents, navigate by keyboard, show page images and keep the viewer's zoom and size settings.
 * The public commands read the tree's selected item and pass it to private overloads. Those
 * overloads ask the tree model through a before-event, which can veto the change, then set the
 * force flag and reason, save through HighAvailability.TryFileOperation, update the node, raise
 * events and refresh the problem list. Key presses go from docReviewTree1_KeyPressed through
 * HandleDocReviewTreeKeyPressed to the document or batch node handlers, which share the
 * _triggerCustomHotkey flag to decide whether KeyPressed is raised. ApplyUserSettings sets
 * ZoomSettingsApplied, and both SaveUserSettings and DisplayImage read that flag.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Windows.Input;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinDock;
using Galtarix.Annotations.Components;
using Galtarix.Cascade.Extensions;
using Galtarix.Cascade.Image;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.DocumentReview.Actions;
using Galtarix.DocumentReview.Classes;
using Galtarix.DocumentReview.Interfaces;
using Galtarix.DocumentReview.Properties;
using Galtarix.Memphis.AxViewer;
using Galtarix.Memphis.Extensions;
using Galtarix.Memphis.FR;
using Galtarix.Memphis.Viewer;
using Galtarix.Shared;
using Galtarix.Transformation.Shared.Constants;
using KeyEventHandler = System.Windows.Input.KeyEventHandler;
using KeyEventArgs = System.Windows.Input.KeyEventArgs;

namespace Galtarix.DocumentReview
{
	public partial class ctlDocumentReview : UserControl, IUserSettingsProvider, IService
	{
		/// <summary>
		/// Finds the top-level document whose id equals DRClipboard.DocumentID and returns it with
		/// a page index. A clipboard with no PageID means a whole document, so the index is -1.
		/// Otherwise each page's HMAC-SHA1 hash is compared with PageID and the first match gives
		/// the index. Nodes that are not DocReviewNode are skipped. If nothing matches, the result
		/// is null.
		/// </summary>
		private KeyValuePair<DocReviewNode, int>? FindMatchInTreeView()
		{
			foreach ( var treeNode in _treeModel.Nodes )
			{
				var docNode = treeNode as DocReviewNode;
				if ( docNode == null )
				{
					continue;
				}
				if ( DRClipboard.DocumentID == docNode.XDocInfo.GetDocumentId() )
				{
					if ( DRClipboard.PageID == null )
					{
						return new KeyValuePair<DocReviewNode, int>( docNode, -1 );
					}
					// The page count comes from the underlying CDoc, so every stored page is
					// checked.
					var count = docNode.XDocInfo.XDocument.CDoc.Pages.Count;
					for ( var index = 0; index < count; index++ )
					{
						if ( DRClipboard.PageID != docNode.XDocInfo.XDocument.ComputePageHMACSHA1Hash( index ) )
						{
							continue;
						}
						return new KeyValuePair<DocReviewNode, int>( docNode, index );
					}
				}
			}
			return null;
		}

		/// <summary>
		/// Acts only when a batch node is selected; with any other selection it does nothing.
		/// </summary>
		public void ForceFolder()
		{
			var node = docReviewTree1.SelectedItem as DocReviewBatchNode;
			if (node == null)
				return;

			ForceFolder(node);
		}

		public void UnForceFolder()
		{
			var node = docReviewTree1.SelectedItem as DocReviewBatchNode;
			if (node == null)
				return;

			UnForceFolder(node);
		}

		public void ForceDocument()
		{
			// Force current document if it is selected. Otherwise, no selected items. Nothing to do.
			var node = docReviewTree1.SelectedItem as DocReviewNode;
			if (node == null)
				return;

			// The node's pending class selection is confirmed before the private overload does the
			// forcing.
			node.ConfirmSelectedClass();
			ForceDocument(node);

		}
		public void UnForceDocument()
		{
			// If selected item is the document, unforce it otherwise do nothing.
			var node = docReviewTree1.SelectedItem as DocReviewNode;
			if (node == null)
				return;

			node.ConfirmSelectedClass();
			UnForceDocument(node);
		}

		/// <summary>
		/// Merges only the first selected document with the document directly above it. Example: if
		/// the first selected node is at document index 3, nodes 2 and 3 are merged in that order.
		/// Index 0 has nothing above it, and -1 means the node is not a document, so both return
		/// early.
		/// </summary>
		public void MergeToPreviousDocument()
		{
			var selectedNodes = GetSelectedNodes().ToList();
			if (!selectedNodes.Any())
				return;

			// Batch nodes are filtered out, so the indexes here count only documents.
			var docNodes = docReviewTree1.Nodes.Where(n => n is DocReviewNode).ToList();
			int indexOfFirstSelectedNode = docNodes.IndexOf(selectedNodes.First());

			// Valid for index of top: 1, 2, 3, ... treeview.Nodes.Count - 1
			if (indexOfFirstSelectedNode <= 0)
				return;

			// Set the order of document source MergeDocuments sees to be the order 
			// in which they appear to the user, this is done so that Undo is correct.
			var nodesToMerge = new List<DocReviewNode>
			{
				(DocReviewNode) docNodes.ElementAt(indexOfFirstSelectedNode - 1),
				(DocReviewNode) docNodes.ElementAt(indexOfFirstSelectedNode),
			};

			// Passes true here, while the multi-selection merge below passes false.
			MergeDocuments(nodesToMerge, true);
		}

		public void MergeDocuments()
		{
			// In this case the source documents must align with how they were merged in the documentPropertiesDialog.
			// The documentPropertiesDialog expects the source docs in an array sorted in the order of actual merged document,
			// i.e. the order they appear from the treeview.

			var selectedNodes = GetSelectedNodes().OfType<DocReviewNode>().ToList();
			// A merge needs at least two selected document nodes; zero or one does nothing.
			if (selectedNodes.Count <= 1)
				return;

			MergeDocuments(selectedNodes, false);
		}

		public void SetMoveMenuEnabledState()
		{
			var selectedNode = docReviewTree1.SelectedItem as DocReviewNode;
			if ( selectedNode == null )
			{
				return;
			}
			selectedNode.SetMoveMenuEnabledState();
		}

		public System.Collections.Specialized.NameValueCollection GetBatchStatistics()
		{
			// Returns null when no folder is loaded in the tree model.
			return _treeModel.XFolder != null ? ActionManager.StatisticsManager.GetBatchStatistics() : null;
		}
				
		public bool ScriptMacroRunning
		{
			get { return _treeModel.ScriptMacroRunning; }
			set { _treeModel.ScriptMacroRunning = value; }
		}
		
		[SuppressMessage("ReSharper", "InconsistentNaming")]
		public void ExpandAll()
		{
			_treeModel.ExpandAll();
			// Scrolls to the selected row after expanding, so the selection stays in view.
			docReviewTree1.ScrollToNode( docReviewTree1.SelectedIndex );
		}

		[SuppressMessage("ReSharper", "InconsistentNaming")]
		public void CollapseAll()
		{
			_treeModel.CollapseAll();
		}

		public void SimulateDeleteKeyInComboBox()
		{
			var node = docReviewTree1.SelectedItem as DocReviewNode;
			if ( node == null )
			{
				return;
			}
			node.DocumentClassSelectionComboBox.SimulateKeyPress( Key.Delete );
		}

		public void SetCrudMultiSelectionMenu()
		{
			if ( docReviewTree1.SelectedNodes.Count <= 1 )
			{
				return;
			}

			var node = (DocReviewNode) docReviewTree1.FirstOrDefaultNodeInSelection;
			if ( node == null )
			{
				return;
			}
			node.SetCrudMultiSelectionMenu();
		}

		/// <summary>
		/// Always returns true, so the tree treats the key as handled. _triggerCustomHotkey is
		/// cleared first. It is set to true for keys not handled here, and also for Enter, PageUp
		/// and PageDown when their suppress flags are set. HandleDocReviewTreeKeyPressed then
		/// forwards those keys to KeyPressed subscribers.
		/// </summary>
		public bool HandleDocNodeKey( Key key )
		{
			_triggerCustomHotkey = false;
			switch ( key )
			{
				case Key.Left:
					HandleArrowKeyLeft();
					break;
				case Key.Right:
					HandleArrowKeyRight();
					break;
				case Key.Up:
					HandleArrowKeyUp();
					break;
				case Key.Down:
					HandleArrowKeyDown();
					break;
				case Key.Home:
					HandleHomeKey();
					break;
				case Key.End:
					HandleEndKey();
					break;
				case Key.Return:
					if ( !_suppressEnterKeyPress )
					{
						HandleEnterKey();
					}
					else
					{
						_triggerCustomHotkey = true;
					}
					break;
				case Key.PageUp:
					if ( !_suppressPageUpKeyPress )
					{
						ScrollToFirstDocument();
					}
					else
					{
						_triggerCustomHotkey = true;
					}
					break;
				case Key.PageDown:
					if ( !_suppressPageDownKeyPress )
					{
						ScrollToLastDocument();
					}
					else
					{
						_triggerCustomHotkey = true;
					}
					break;
				default:
					_triggerCustomHotkey = true;
					break;
			}

			return true;
		}

		public void ScrollToFirstDocument()
		{
			// Guards against an empty tree, where ScrollToNode would get an invalid index.
			if ( docReviewTree1.Count <= 0 )
			{
				return;
			}
			docReviewTree1.ScrollToNode( 0 );
		}

		public void ScrollToLastDocument()
		{
			if ( docReviewTree1.Count <= 0 )
			{
				return;
			}
			// The last row is Count - 1; for example, 12 rows scroll to index 11.
			docReviewTree1.ScrollToNode( docReviewTree1.Count - 1 );
		}

		public void ExpandCollapseDocument()
		{
			if ( !( docReviewTree1.SelectedItem is DocReviewNode node ) )
			{
				return;
			}
			// Toggles the selected document; with no document node selected, nothing happens.
			node.IsExpanded = !node.IsExpanded;
		}

		/// <summary>
		/// Stores the settings so that DisplayImage can call this again while ZoomSettingsApplied
		/// is false. The viewer may not accept a zoom mode, so the mode is read back after it is
		/// set. A mismatch leaves the flag false and skips every later step, including the viewer
		/// size.
		/// </summary>
		public void ApplyUserSettings( UserSettings settings )
		{
			// Apply non-node specific settings.
			_userSettings = settings;
			var originalZoomMode = ctlDocViewer.ZoomMode;
			ctlDocViewer.ZoomMode = settings.ViewerZoomMode;
			if ( ctlDocViewer.ZoomMode != settings.ViewerZoomMode)
			{
				// Never succeeded in setting zoom mode. Do not set zoom stuff or mark as applied.
				settings.ZoomSettingsApplied = false;
				return;
			}
			// Only fixed zoom takes an explicit zoom value and step. The value is read back and
			// compared within TOLERANCE. If it did not stick, the original zoom mode is restored,
			// so the viewer is not left in fixed mode with the wrong value.
			if ( settings.ViewerZoomMode == MpsZoomMode.MPS_ZOOM_FIXED )
			{
				ctlDocViewer.Zoom = settings.ViewerZoomValue;
				if ( Math.Abs( ctlDocViewer.Zoom - settings.ViewerZoomValue ) > TOLERANCE)
				{
					// Never succeeded in setting zoom value. Do not mark as applied, and leave zoom mode as
					// the original mode.
					ctlDocViewer.ZoomMode = originalZoomMode;
					settings.ZoomSettingsApplied = false;
					return;
				}
				ctlDocViewer.ZoomStep = settings.ViewerZoomStep;
			}
			// Size is applied only after zoom succeeded, and ZoomSettingsApplied is set true last.
			ApplyViewerSize( settings );
			settings.ZoomSettingsApplied = true;
		}

		/// <summary>
		/// A negative width or height keeps the current dock area dimension. Example: ViewerWidth
		/// -1 and ViewerHeight 400 keep the current width and set the height to 400. Only the first
		/// dock area is changed.
		/// </summary>
		private void ApplyViewerSize( UserSettings settings )
		{
			var size = ultraDockManager1.DockAreas[ 0 ].Size;
			if ( settings.ViewerWidth >= 0 )
			{
				size.Width = settings.ViewerWidth;
			}
			if ( settings.ViewerHeight >= 0 )
			{
				size.Height = settings.ViewerHeight;
			}
			// The size is changed on a local value and written back in one assignment.
			ultraDockManager1.DockAreas[ 0 ].Size = size;
		}

		public void SaveUserSettings( UserSettings settings )
		{
			// If zoom settings were never applied, the stored values are left as they are and are
			// not replaced with the viewer's current state.
			if ( !settings.ZoomSettingsApplied )
			{
				return;
			}
			settings.ViewerZoomMode = ctlDocViewer.ZoomMode;
			settings.ViewerZoomValue = ctlDocViewer.Zoom;
			settings.ViewerZoomStep = ctlDocViewer.ZoomStep;
			var size = ultraDockManager1.DockAreas[ 0 ].Size;
			settings.ViewerWidth = size.Width;
			settings.ViewerHeight = size.Height;
			// This is the one setting saved here that ApplyUserSettings does not restore.
			settings.SuppressRotateWarning = SuppressRotateWarning;
		}

		public bool SuppressRotateWarning
		{
			get { return _suppressRotateWarning; }
			set
			{
				// The change event fires only when the value actually changes; setting the same
				// value again raises nothing.
				var changed = _suppressRotateWarning != value;
				_suppressRotateWarning = value;
				if ( changed && SuppressRotateWarningChanged != null )
				{
					SuppressRotateWarningChanged.Invoke( _suppressRotateWarning );
				}
			}
		}

		public bool ShowSuppressRotateWarning
		{
			get { return _showSuppressRotateWarning; }
			set { _showSuppressRotateWarning = value; }
		}

		/// <summary>
		/// A successful license validation is cached in _licenseChecked, so it runs once. A failure
		/// is not cached: each later call validates again and shows the message again.
		/// </summary>
		private bool CheckControlLicense()
		{
			if ( !_licenseChecked )
			{
				var projectLicensing = new CscProjectLicensingClass();
				if ( !projectLicensing.Validation )
				{
					MessageBox.Show( Resources.ControlNotLicensed, _msgBoxTitle );
					return false;
				}

				_licenseChecked = true;
			}
			return true;
		}

		/// <summary>
		/// When the before-event allows it, the reason is cleared, the flag is reset and the
		/// document is saved back to its own file name. Then the node is updated, an unforce action
		/// is recorded and DocumentUnForcedValid is raised. Problems are refreshed even when the
		/// event vetoed the change.
		/// </summary>
		private void UnForceDocument( DocReviewNode node )
		{
			if ( _treeModel.RaiseEventBeforeUnForceDocument( node.XDocInfo ) )
			{
				node.XDocInfo.XDocument.DocumentReviewForceValidReason = "";
				node.XDocInfo.XDocument.SetDocumentReviewForceValid( false );
				HighAvailability.TryFileOperation( () => node.XDocInfo.XDocument.SaveAs( node.XDocInfo.XDocument.FileName, false ) );
				node.IsForced = false;
				var action = new DocumentUnForcedAction();
				ActionManager.Perform( action );
				if ( DocumentUnForcedValid != null )
				{
					DocumentUnForcedValid( node, new EventArgs() );
				}
			}
			_treeModel.UpdateProblems( false );
		}

		private void UnForceFolder( DocReviewBatchNode node )
		{
			if ( _treeModel.RaiseEventBeforeUnForceFolder( node.XFolder ) )
			{
				node.XFolder.DocumentReviewForceValidReason = "";
				node.XFolder.SetDocumentReviewForceValid( false );
				HighAvailability.TryFileOperation( () => node.XFolder.Save() );
				node.IsForced = false;
				if ( FolderUnForcedValid != null )
				{
					FolderUnForcedValid( node, new EventArgs() );
				}
			}
			_treeModel.UpdateProblems( false );
		}
		
		/// <summary>
		/// Only documents that currently have a problem can be forced; other nodes return before
		/// any event is raised.
		/// </summary>
		private void ForceDocument( DocReviewNode node )
		{
			if ( !node.IsProblem )
			{
				return;
			}
			if ( _treeModel.RaiseEventBeforeForceDocument( node.XDocInfo ) )
			{
				node.XDocInfo.XDocument.SetDocumentReviewForceValid( true );
				// The default reason is used only when no reason is set, so a reason already
				// written is kept.
				if ( node.XDocInfo.XDocument.DocumentReviewForceValidReason == "" )
				{
					node.XDocInfo.XDocument.DocumentReviewForceValidReason = Resources.ForcedValidDefaultReason;
				}
				HighAvailability.TryFileOperation( () => node.XDocInfo.XDocument.SaveAs( node.XDocInfo.XDocument.FileName, false ) );
				node.IsForced = true;
				var action = new DocumentForcedAction();
				ActionManager.Perform( action );
				if ( DocumentForcedValid != null )
				{
					DocumentForcedValid( node, new EventArgs() );
				}
			}
			// UpdateProblems gets true only when auto-navigation is in Default mode; every other
			// mode passes false.
			_treeModel.UpdateProblems( _treeModel.AutoNavigation == DocReviewTreeModel.AutoNavMode.Default );
		}

		/// <summary>
		/// Unlike ForceDocument, this does not check for a problem and records no action in
		/// ActionManager. It does use the same veto, default reason, save and event sequence.
		/// </summary>
		private void ForceFolder( DocReviewBatchNode node )
		{
			if ( _treeModel.RaiseEventBeforeForceFolder( node.XFolder ) )
			{
				node.XFolder.SetDocumentReviewForceValid( true );
				if ( node.XFolder.DocumentReviewForceValidReason == "" )
				{
					node.XFolder.DocumentReviewForceValidReason = Resources.ForcedValidDefaultReason;
				}
				HighAvailability.TryFileOperation( () => node.XFolder.Save() );
				node.IsForced = true;
				if ( FolderForcedValid != null )
				{
					FolderForcedValid( node, new EventArgs() );
				}
			}
			_treeModel.UpdateProblems( false );
		}

		/// <summary>
		/// A negative SelectedPageIndex means the document node itself is selected, so no page is
		/// shown. In every case the document's images are unloaded at the end.
		/// </summary>
		private void DisplayImage( DocReviewNode selectedNode )
		{
			var xdocInfo = selectedNode.XDocInfo;
			var pageIndex = selectedNode.SelectedPageIndex;
			if ( pageIndex >= 0 )
			{
				try
				{
					// PDF pages are shown in color only when _showColorImage is set. Otherwise the
					// bitonal image is made with the project's ColorConversion and passed to the
					// annotation provider, so annotations sync against the image actually
					// displayed.
					if ( xdocInfo.XDocument.IsPdf( pageIndex ) )
					{
						// If viewOptions.ShowColor is set, let the viewer convert the PDF to a color image,
						// in which case the shown file is the converted color image.
						if ( _showColorImage )
						{
							_docViewer.ShowPageImage( xdocInfo.XDocument, pageIndex );
							annotationProvider1.SyncXDocToViewer( xdocInfo.XDocument, pageIndex, false );
						}
						else
						{
							var image = _docViewer.ShowBitonalPageImage( xdocInfo.XDocument, pageIndex, _treeModel.Project.ColorConversion );
							annotationProvider1.SyncXDocToViewer( xdocInfo.XDocument, pageIndex, false, image );
						}
					}
					else
					{
						// Viewer assumes that same filename may be assigned to multiple different
						// images, so it does not refresh the image if Document property is set to
						// the same file. In the case of Document Review, the image will always come
						// from a different source, so we check here for image changes. An issue with
						// this is that we cannot compare current source image with new source image
						// directly, we only compare the URLs.
						var oldFileName = _docViewer.DocProps.Filename;
						var fileName = selectedNode.FileNames[ pageIndex ];
						// A changed color option forces a redraw even when the file name is the
						// same.
						if ( fileName != oldFileName || _showColorImageChanged )
						{
							var cscImage = (CscImage)xdocInfo.XDocument.CDoc.Pages.ItemByIndex(pageIndex).GetImage();

							// If page contains a color image and user has checked Show color images,
							// display the page as color image.
							// If page isn't a color image, show the page as bitonal in order not to
							// alter the page's image in panels. However, when user checks Show color images,
							// show the page as colorimage, so that user can verify that annotations are fine
							// in the new scenario.
							if ( _showColorImage || cscImage.IsBinary )
							{
								_docViewer.ShowPageImage( xdocInfo.XDocument, pageIndex );
								annotationProvider1.SyncXDocToViewer( xdocInfo.XDocument, pageIndex, false );
							}
							else
							{
								var image = _docViewer.ShowBitonalPageImage( xdocInfo.XDocument, pageIndex,
									_treeModel.Project.ColorConversion );
								annotationProvider1.SyncXDocToViewer( xdocInfo.XDocument, pageIndex, false, image );
							}
						}
					}

					// Retries the zoom settings on each page display until ApplyUserSettings marks
					// them applied.
					if ( _userSettings != null && !_userSettings.ZoomSettingsApplied )
					{
						ApplyUserSettings( _userSettings );
					}
				}
				catch ( Exception )
				{
					// Any failure while loading or showing the page clears the viewer instead of
					// leaving a stale image.
					_docViewer.Document = null;
				}
			}
			xdocInfo.XDocument.CDoc.UnloadImages();
		}

		/// <summary>
		/// With no document selected, for example when the batch node is selected, the viewer is
		/// cleared and PageSelectionChanged is not raised.
		/// </summary>
		private void DisplayCurrentPage( object sender, EventArgs e )
		{
			var node = docReviewTree1.SelectedItem as DocReviewNode;
			if ( node != null )
			{
				DisplayImage( node );
				if ( PageSelectionChanged != null )
					PageSelectionChanged( sender, e );
			}
			else
			{
				_docViewer.Document = null;
			}
		}

		private void docReviewTree1_KeyPressed( object sender, KeyEventArgs e )
		{
			var tree = sender as DocReviewTree;
			// The handler's result decides whether the tree stops further processing of the key.
			e.Handled = HandleDocReviewTreeKeyPressed( tree, e.Key );
		}

		/// <summary>
		/// Ignores the event unless the sender is a document node; the clipboard args are not used.
		/// </summary>
		private void docReviewTree1_CopyDocument( object sender, ClipboardArgs e )
		{
			if ( sender is not DocReviewNode node )
			{
				return;
			}
			CopyDocument( node );
		}

		private void docReviewTree1_CopyPage( object sender, ClipboardArgs e )
		{
			if ( sender is not DocReviewNode node )
			{
				return;
			}
			CopyPage( node );
		}

		private void docReviewTree1_CopyPageToNewDocument( object sender, EventArgs e )
		{
			if ( sender is not DocReviewNode node )
			{
				return;
			}
			CopyPageToNewDocument( node );
		}

		private void docReviewTree1_Paste( object sender, ClipboardArgs e )
		{
			Paste();
		}

		/// <summary>
		/// Sends the key to the document or batch handler only when the selected index is inside
		/// the tree's range. When _triggerCustomHotkey is set, the WPF key is converted to a
		/// WinForms Keys value through its virtual-key code and raised as KeyPressed.
		/// </summary>
		private bool HandleDocReviewTreeKeyPressed( DocReviewTree tree, Key key )
		{
			var handled = false;

			var selectedIndex = tree.SelectedIndex;
			if ( tree.SelectedIndex > -1 &&
				 tree.Count > 0 &&
				 selectedIndex < tree.Count )
			{
				if ( tree[ selectedIndex ] is DocReviewNode )
				{
					handled = HandleDocNodeKey( key );
				}
				else if ( tree[ selectedIndex ] is DocReviewBatchNode )
				{
					handled = HandleKeyBatchNode( key );
				}
			}

			if ( _triggerCustomHotkey )
			{
				KeyPressed?.Invoke( this, new KeyPressedEventArgs { key = (Keys)KeyInterop.VirtualKeyFromKey( key ) } );
			}

			return handled;
		}

		/// <summary>
		/// Home, Right and Down select the first document; End selects the last. Those keys clear
		/// the custom-hotkey flag and report handled. Any other key sets the flag and returns
		/// false, so it is forwarded as a custom hotkey instead.
		/// </summary>
		private bool HandleKeyBatchNode( Key key )
		{
			switch ( key )
			{
				case Key.Home:
				case Key.Right:
				case Key.Down:
					// When batch node is showing, the keyboard will select the first page on that
					// is enabled for edit across all the docs in the tree view.
					var firstDocReviewNode = _treeModel.GetFirstDocument();
					docReviewTree1.SelectTreeViewItem( firstDocReviewNode );
					firstDocReviewNode.SelectNodeAndImage(false);
					break;

				case Key.End:
					// When batch node is showing, the keyboard will select the last page which is
					// enabled for edit across all the docs in the tree view.
					var lastDocReviewNode = _treeModel.GetLastDocument();
					docReviewTree1.SelectTreeViewItem( lastDocReviewNode );
					lastDocReviewNode.SelectNodeAndImage(false);    
					break;

				default:
					// Custom key event
					_triggerCustomHotkey = true;
					return false;
			}

			_triggerCustomHotkey = false;
			return true;
		}

		/// <summary>
		/// At page 0, Left only collapses an expanded document. At -1, where the document node
		/// itself is selected, nothing happens. Otherwise it steps back one page, for example from
		/// page 3 to page 2.
		/// </summary>
		private void HandleArrowKeyLeft()
		{
			var node = (DocReviewNode) docReviewTree1.SelectedItem;
			if ( node == null )
			{
				return;
			}
			if ( node.SelectedPageIndex == 0 )
			{
				// At the first page, we only do something if the node is expanded.
				if ( node.IsExpanded )
				{
					node.IsExpanded = false;
				}
				return;
			}
			if ( node.SelectedPageIndex == -1 )
			{
				// We have selected the doc node.
				return;
			}
			node.SelectedPageIndex--;
		}

		/// <summary>
		/// Right on a collapsed document expands it and selects page 0. When the document is
		/// expanded, it marks the node as acted on and moves one page forward. It stops at the last
		/// image: with 5 images, index 4 stays at 4.
		/// </summary>
		private void HandleArrowKeyRight()
		{
			var node = (DocReviewNode) docReviewTree1.SelectedItem;
			if ( node == null )
			{
				return;
			}
			// If document is collapsed, select its first page and expand it.
			if ( !node.IsExpanded )
			{
				node.SelectedPageIndex = 0;
				node.IsExpanded = true;
				return;
			}
			node.UserActed = true;
			if ( node.SelectedPageIndex == node.ImageList.Items.Count - 1 )
			{
				// At the last image, nothing to do anymore.
				return;
			}
			node.SelectedPageIndex++;
		}

		/// <summary>
		/// The selection mode comes from the held modifier keys before moving. On the first
		/// document, a single selection moves up to the batch node, while a Shift or Ctrl selection
		/// stays put. Otherwise the previous document is either selected with its image or added to
		/// the multi-selection.
		/// </summary>
		private void HandleArrowKeyUp()
		{
			if ( docReviewTree1.SelectedItem is not DocReviewNode node )
			{
				return;
			}
			SetTreeSelectionType();
			if ( Equals( node, _treeModel.GetFirstDocument() ) )
			{
				if ( docReviewTree1.SelectionType != DocReviewTree.SelectionMode.Single )
				{
					return;
				}
				docReviewTree1.SelectTreeViewItem( _treeModel.GetBatchNode() );
				return;
			}
			var prevNode = (DocReviewNode) _treeModel.GetPreviousDocument(node);

			if ( docReviewTree1.SelectionType == DocReviewTree.SelectionMode.Single )
			{
				prevNode.SelectNodeAndImage( isDocToSelect: true );
				return;
			}
			docReviewTree1.SelectTreeViewItem( prevNode ); 
		}

		/// <summary>
		/// Stops when there is no next document or when the model returns the same node, which
		/// means the current one is last.
		/// </summary>
		private void HandleArrowKeyDown()
		{
			if ( docReviewTree1.SelectedItem is not DocReviewNode node )
			{
				return;
			}

			var nextNode = (DocReviewNode) _treeModel.GetNextDocument( node );
			if ( nextNode == null )
			{
				return;
			}
			if ( node.Equals( nextNode ) )
			{
				return;
			}
			SetTreeSelectionType();

			if ( docReviewTree1.SelectionType == DocReviewTree.SelectionMode.Single )
			{
				nextNode.SelectNodeAndImage( isDocToSelect: true );
				return;
			}
			docReviewTree1.SelectTreeViewItem( nextNode );
		}

		/// <summary>
		/// Shift takes precedence over Ctrl when both are held; with neither held, selection is
		/// single.
		/// </summary>
		private void SetTreeSelectionType()
		{
			var modifierFlags = System.Windows.Input.Keyboard.Modifiers;
			var isInShiftSelectionMode = (modifierFlags & System.Windows.Input.ModifierKeys.Shift) != 0;
			var isInCtrlSelectionMode = (modifierFlags & System.Windows.Input.ModifierKeys.Control) != 0;

			if ( isInShiftSelectionMode )
			{
				docReviewTree1.SelectionType = DocReviewTree.SelectionMode.MultiShift;
			}
			else if ( isInCtrlSelectionMode )
			{
				docReviewTree1.SelectionType = DocReviewTree.SelectionMode.MultiCtrl;
			}
			else
			{
				docReviewTree1.SelectionType = DocReviewTree.SelectionMode.Single;
			}
		}

		/// <summary>
		/// When a page other than page 0 is selected in an expanded document, Home jumps to page 0
		/// and raises ImageChanged. Otherwise, unless the first tree row is already selected, the
		/// page image is deselected. Home then goes to the batch node from the first document, and
		/// to the first document from any other.
		/// </summary>
		private void HandleHomeKey()
		{
			var node = (DocReviewNode) docReviewTree1.SelectedItem;
			if ( node == null )
			{
				return;
			}

			if ( node.IsPageSelected && node.IsExpanded && node.SelectedPageIndex != 0 )
			{
				node.SelectedPageIndex = 0;
				node.ImageChanged?.Invoke( this, EventArgs.Empty );
				return;
			}

			if ( docReviewTree1.SelectedIndex == 0 )
			{
				return;
			}
			node.DeselectImage();
			if ( Equals( docReviewTree1.SelectedItem, _treeModel.GetFirstDocument() ) )
			{
				docReviewTree1.SelectTreeViewItem( _treeModel.GetBatchNode() );
				return;
			}
			docReviewTree1.SelectTreeViewItem( _treeModel.GetFirstDocument() );
		}

		/// <summary>
		/// When a page other than the last is selected in an expanded document, End jumps to the
		/// last page. On the last page, or with the document node selected, it moves to the last
		/// document unless the last tree row is already selected.
		/// </summary>
		private void HandleEndKey()
		{
			var node = (DocReviewNode) docReviewTree1.SelectedItem;
			if ( node == null )
			{
				return;
			}

			if ( node.IsPageSelected && node.IsExpanded )
			{
				var lastPageIndex = node.ImageList.Items.Count - 1;
				if ( node.SelectedPageIndex != lastPageIndex )
				{
					node.SelectedPageIndex = lastPageIndex;
					node.ImageChanged?.Invoke( this, EventArgs.Empty );
					return;
				}
			}
			var lastIndex = docReviewTree1.Count - 1;
			if ( docReviewTree1.SelectedIndex != lastIndex )
			{
				node.DeselectImage();
				docReviewTree1.SelectTreeViewItem( _treeModel.GetLastDocument() );
			}
		}

		/// <summary>
		/// Enter confirms the class of a confirmable document; otherwise it moves to the next
		/// problem.
		/// </summary>
		private void HandleEnterKey()
		{
			if ( docReviewTree1.SelectedItem is DocReviewNode node && node.IsConfirmable )
			{
				ConfirmDocumentClass();
			}
			else
			{
				GotoDocument( GotoOptions.GoToNextProblem );
			}
		}

		/// <summary>
		/// Forwards unhandled exceptions to this control's own UnhandledException subscribers, if
		/// any.
		/// </summary>
		private void ctlDocumentReview_UnhandledExceptionHandler(object sender, UnhandledExceptionEventArgs e)
		{
			if (UnhandledException != null)
				UnhandledException(sender, e);    //pass it to listening subscribers
		}
		
		/// <summary>
		/// Each -= with a new delegate still removes the handler, because .NET delegates are
		/// matched by target and method. The Detach helpers then remove the handlers for each
		/// document and page operation.
		/// </summary>
		private void UnhookEvents()
		{
			docReviewTree1.UpdateMenu -= new EventHandler(docReviewTree1_UpdateMenu);
			docReviewTree1.UpdateImageViewer -= new EventHandler(docReviewTree_PageSelectionChangedHandler);
			docReviewTree1.DocumentSelectionChanged -= new EventHandler(docReviewTree_DocumentSelectionChangedHandler);
			docReviewTree1.DocumentCollapsed -= new EventHandler(docReviewTree_DocumentCollapsedHandler);
			docReviewTree1.DocumentExpanded -= new EventHandler(docReviewTree_DocumentExpandedHandler);
			docReviewTree1.DocumentDeselected -= new EventHandler(docReviewTree_DocumentDeselectedHandler);
			docReviewTree1.ContextMenuChangeClassSelected -= docReviewTree_ContextMenuChangeClassSelected;
			docReviewTree1.DocumentClassChanged -= docReviewTree_DocumentClassChangedHandler;
			docReviewTree1.DeleteDocument -= new System.EventHandler(this.docReviewTree1_DeleteDocument);
			docReviewTree1.DataDrop -= new EventHandler<DataDropTreeEventArgs>(docReviewTree_DataDrop);
			_treeModel.ProblemsUpdated -= new EventHandler<ProblemsUpdatedEventArgs>(docReviewModel_ProblemsUpdated);
			_treeModel.UpdateConsistencyRules -= new EventHandler( docReviewModel_UpdateConsistencyRules );
			lblProblem.TextChanged -= lblProblem_AdjustFont;
			lblProblem.SizeChanged -= lblProblem_AdjustFont;
			docReviewTree1.KeyPressed -= new KeyEventHandler( this.docReviewTree1_KeyPressed );

			DetachChangeClassEventHandlers();
			DetachConfirmClassEventHandlers();
			DetachSplitDocumentEventHandlers();
			DetachCopyDocumentEventHandlers();
			DetachCopyPageEventHandlers();
			DetachCopyPageToNewDocumentEventHandlers();
			DetachDeleteDocumentEventHandlers();
			DetachMergeDocumentsEventHandlers();
			DetachMoveDocumentEventHandlers();
			DetachMovePageEventHandlers();
			DetachRotatePageEventHandlers();
			DetachDeletePageEventHandlers();
		}
	}
}
