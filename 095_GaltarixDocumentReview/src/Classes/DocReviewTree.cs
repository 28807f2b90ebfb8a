/*
 * Shows the batch node and the document nodes in one WPF ListBox with extended selection, and
 * turns keys, context-menu clicks and class choices into events for the hosting control. The
 * selection is held twice: once in the list itself and once in _selectedNodes and _selectedItem.
 * List_SelectionChanged and SelectTreeViewItem keep these in step and copy the result onto each
 * node's IsSelected highlight. Assigning Nodes rewires the collection-change handler, adopts every
 * node (setting its TreeParent and hooking its move menu items and page list) and creates a new
 * ThumbnailLoader. Most commands pass EventArgs.Empty, so a handler reads its target from
 * SelectedItem, SelectedNodes or the node's SelectedPageIndex; the clipboard commands get
 * ClipboardArgs built at click time.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Galtarix.DocumentReview.Interfaces;

namespace Galtarix.DocumentReview.Classes
{
    /// <summary>What the operator has selected in the review tree.</summary>
    public enum DocReviewTreeSelectionType
    {
        /// <summary>
        /// One node is selected; List_SelectionChanged sets this whenever the count of selected
        /// nodes is zero or one.
        /// </summary>
        Single,
        /// <summary>
        /// More than one node is selected.
        /// </summary>
        Nodes,
        /// <summary>
        /// Set only through the public SelectionType setter; nothing in this class picks it.
        /// </summary>
        Pages
    }

    /// <summary>Handles a drop in the tree on the control's thread.</summary>
    public delegate void DataDropMethod(DataDropTreeEventArgs e);

    /// <summary>
    /// The review tree (WPF, hosted by ctlDocumentReview in an ElementHost): the batch node and the document nodes
    /// with their thumbnails in a list, one or several selected; its commands (keys, context menu, drag and drop)
    /// reach the control through its events, which the control turns into the batch-editing actions.
    /// </summary>
    public class DocReviewTree : UserControl
    {
        /// <summary>The selection modes that the control sets.</summary>
        public static class SelectionMode
        {
            public const DocReviewTreeSelectionType Single = DocReviewTreeSelectionType.Single;
            /// <summary>
            /// Ctrl and Shift selection both map to Nodes, so SelectionType cannot tell them apart.
            /// </summary>
            public const DocReviewTreeSelectionType MultiCtrl = DocReviewTreeSelectionType.Nodes;
            public const DocReviewTreeSelectionType MultiShift = DocReviewTreeSelectionType.Nodes;
        }

        /// <summary>
        /// Static, so SetCancelMouseDown affects every tree at once. While it is true,
        /// List_SelectionChanged ignores list changes, leaving _selectedNodes and _selectedItem as
        /// they were.
        /// </summary>
        private static bool _cancelMouseDown;
        private readonly ListBox _list = new ListBox();
        private ObservableCollection<INode> _nodes = new ObservableCollection<INode>();
        /// <summary>
        /// Kept in the order nodes were added to the selection, which is what
        /// FirstOrDefaultNodeInSelection relies on.
        /// </summary>
        private readonly List<INode> _selectedNodes = new List<INode>();
        /// <summary>
        /// The node that commands act on. It can be null after a deselect or a removal, so every
        /// use checks its type first.
        /// </summary>
        private INode _selectedItem;

        /// <summary>A page drag has begun (cleared when the drop is done).</summary>
        public static bool pageStartDragMoving;

        public DocReviewTree()
        {
            // Extended lets the operator add nodes with Ctrl and ranges with Shift; the list
            // reports those changes through List_SelectionChanged.
            _list.SelectionMode = System.Windows.Controls.SelectionMode.Extended;
            _list.SelectionChanged += List_SelectionChanged;
            _list.PreviewKeyDown += List_PreviewKeyDown;
            // The menu is built once here, and each item decides its target only when it is
            // clicked.
            _list.ContextMenu = CommandMenu();
            Content = _list;
        }

        /// <summary>The tree's context menu: the commands on the selected documents and pages.</summary>
        private ContextMenu CommandMenu()
        {
            var menu = new ContextMenu();
            // Makes a menu item that raises the given event on Click and appends it to the menu in
            // call order, so the order of calls below is the order on screen.
            Func<string, Action, MenuItem> item = (label, raise) =>
            {
                var menuItem = new MenuItem { Header = label };
                menuItem.Click += (s, e) => raise();
                menu.Items.Add(menuItem);
                return menuItem;
            };
            // ResourceManager.GetString returns null for a name it does not find, which would
            // leave that item's header empty.
            var resources = Properties.Resources.ResourceManager;
            item(resources.GetString("ChangeDocumentClassMenuItemLabel"), () => ContextMenuChangeClassSelected?.Invoke(this, EventArgs.Empty));
            item(resources.GetString("ConfirmDocumentClassMenuItemLabel"), () => DocumentClassConfirmed?.Invoke(this, EventArgs.Empty));
            item(resources.GetString("SplitBeforeCurrentPage"), () => SplitBeforeCurrentPage?.Invoke(this, EventArgs.Empty));
            item(resources.GetString("MergeToPrevious"), () => MergeToPrevious?.Invoke(this, EventArgs.Empty));
            item(resources.GetString("MergeSelected"), () => MergeSelected?.Invoke(this, EventArgs.Empty));
            item(resources.GetString("DeleteDocumentMenuItemLabel"), () => DeleteDocument?.Invoke(this, EventArgs.Empty));
            item(resources.GetString("DeletePageMenuItemLabel"), () => DeletePage?.Invoke(this, EventArgs.Empty));
            item(resources.GetString("RejectMenuItemLabel"), () => RejectDocument?.Invoke(this, EventArgs.Empty));
            item(resources.GetString("UnRejectMenuItemLabel"), () => UnRejectDocument?.Invoke(this, EventArgs.Empty));
            // The same item raises ForceFolder when the batch node is selected and ForceDocument
            // otherwise, including when nothing is selected.
            item(resources.GetString("ForceMenuItemLabel"), () => (_selectedItem is DocReviewBatchNode ? ForceFolder : ForceDocument)?.Invoke(this, EventArgs.Empty));
            item(resources.GetString("UnForceMenuItemLabel"), () => (_selectedItem is DocReviewBatchNode ? UnForceFolder : UnForceDocument)?.Invoke(this, EventArgs.Empty));
            // Clipboard() runs inside the click handler, so the arguments describe the selection
            // at the moment of the click.
            item(resources.GetString("CopyDocument"), () => CopyDocument?.Invoke(this, Clipboard()));
            item(resources.GetString("CopyPage"), () => CopyPage?.Invoke(this, Clipboard()));
            item(resources.GetString("CopyPageToNewDocument"), () => CopyPageToNewDocument?.Invoke(this, EventArgs.Empty));
            item(resources.GetString("Paste"), () => Paste?.Invoke(this, Clipboard()));
            item(resources.GetString("MovePageToBeginMenuItem"), () => MovePageToBegin?.Invoke(this, EventArgs.Empty));
            item(resources.GetString("MovePageLeftMenuItem"), () => MovePageLeft?.Invoke(this, EventArgs.Empty));
            item(resources.GetString("MovePageRightMenuItem"), () => MovePageRight?.Invoke(this, EventArgs.Empty));
            item(resources.GetString("MovePageToEndMenuItem"), () => MovePageToEnd?.Invoke(this, EventArgs.Empty));
            // ContextMenuOpen is true from when the menu opens until it closes.
            menu.Opened += (s, e) => ContextMenuOpen = true;
            menu.Closed += (s, e) => ContextMenuOpen = false;
            return menu;
        }

        /// <summary>The selected document and page, as the clipboard commands name them.</summary>
        private ClipboardArgs Clipboard()
        {
            var document = _selectedItem as DocReviewNode;
            // With no document selected, this gives -1 and an empty string. Otherwise the page
            // goes as text. Example: the third document (GlobalIndex 2) with its first page
            // selected gives (2, "0"); with no page selected the text is "-1".
            return new ClipboardArgs(document == null ? -1 : document.GlobalIndex, document == null ? string.Empty : document.SelectedPageIndex.ToString());
        }

        #region events

        public event EventHandler UpdateMenu;
        public event EventHandler UpdateImageViewer;
        public event EventHandler DocumentSelectionChanged;
        public event EventHandler DocumentCollapsed;
        public event EventHandler DocumentExpanded;
        public event EventHandler DocumentDeselected;
        public event EventHandler ContextMenuChangeClassSelected;
        /// <summary>
        /// The handler gets DocumentClassChangedInternalEventArgs and may set Cancel or replace
        /// NewClassName; ClassBox_SelectionChanged applies whatever is left.
        /// </summary>
        public event DocumentClassChangedInternalEventHandler DocumentClassChanged;
        public event EventHandler DocumentClassConfirmed;
        public event EventHandler RejectDocument;
        public event EventHandler UnRejectDocument;
        public event EventHandler ForceDocument;
        public event EventHandler UnForceDocument;
        public event EventHandler ForceFolder;
        public event EventHandler UnForceFolder;
        public event EventHandler DeleteDocument;
        public event EventHandler DeletePage;
        public event EventHandler<DataDropTreeEventArgs> DataDrop;
        public event EventHandler SplitBeforeCurrentPage;
        public event EventHandler MergeToPrevious;
        public event EventHandler MergeSelected;
        public event EventHandler MoveToBegin;
        public event EventHandler MoveUp;
        public event EventHandler MoveDown;
        public event EventHandler MoveToEnd;
        public event KeyEventHandler KeyPressed;
        public event EventHandler<ClipboardArgs> CopyDocument;
        public event EventHandler<ClipboardArgs> CopyPage;
        public event EventHandler CopyPageToNewDocument;
        public event EventHandler<ClipboardArgs> Paste;
        public event EventHandler MovePageToBegin;
        public event EventHandler MovePageLeft;
        public event EventHandler MovePageRight;
        public event EventHandler MovePageToEnd;

        #endregion

        #region nodes and selection

        /// <summary>The nodes shown: the batch node, then the documents (the model's collection).</summary>
        public ObservableCollection<INode> Nodes
        {
            get { return _nodes; }
            set
            {
                // Detaches the old collection first, so its later changes no longer reach this
                // tree.
                if (_nodes != null) _nodes.CollectionChanged -= Nodes_CollectionChanged;
                // Null becomes an empty collection, so _nodes is never null after this setter.
                _nodes = value ?? new ObservableCollection<INode>();
                _nodes.CollectionChanged += Nodes_CollectionChanged;
                // Adopts every node before the list shows it. The selection is not cleared here;
                // ClearNodes empties it before assigning.
                foreach (var node in _nodes) Adopt(node);
                _list.ItemsSource = _nodes;
                // A new ThumbnailLoader is made for every collection assigned, replacing the one
                // made for the previous collection.
                ThumbnailLoader = new ThumbnailLoader(_nodes);
            }
        }

        public int Count { get { return _nodes.Count; } }

        /// <summary>
        /// Indexes _nodes directly, so an index outside 0 to Count - 1 throws.
        /// </summary>
        public INode this[int index] { get { return _nodes[index]; } }

        public ThumbnailLoader ThumbnailLoader { get; private set; }

        public DocReviewTreeSelectionType SelectionType { get; set; }

        /// <summary>
        /// Returns the live list, which changes as the selection changes; GetSelectedNodes returns
        /// a copy instead.
        /// </summary>
        public List<INode> SelectedNodes { get { return _selectedNodes; } }

        public int SelectedCount { get { return _selectedNodes.Count; } }

        public INode SelectedItem
        {
            get { return _selectedItem; }
            // Goes through SelectTreeViewItem, so assigning null is ignored and the current
            // selection stays.
            set { SelectTreeViewItem(value); }
        }

        /// <summary>The position of the selected node among the nodes (-1: none).</summary>
        public int SelectedIndex { get { return _selectedItem == null ? -1 : _nodes.IndexOf(_selectedItem); } }

        public INode FirstOrDefaultNodeInSelection { get { return _selectedNodes.FirstOrDefault(); } }

        public bool ContextMenuOpen { get; set; }

        public bool IsMarkMode { get; private set; }

        public IEnumerable<INode> GetSelectedNodes()
        {
            // A copy, so a caller can loop over it while commands change the selection.
            return _selectedNodes.ToList();
        }

        public int GetNodeIndex(INode node)
        {
            return _nodes.IndexOf(node);
        }

        /// <summary>Selects one node alone (a document's page too, where given).</summary>
        public void SelectTreeViewItem(INode node, bool selectPage = false, int pageIndex = -1)
        {
            if (node == null) return;
            // Turns off the highlight of every node selected so far before the single new node
            // takes its place.
            foreach (var selected in _selectedNodes) SetSelected(selected, false);
            _selectedNodes.Clear();
            _selectedNodes.Add(node);
            _selectedItem = node;
            SetSelected(node, true);
            // Only a document node takes a page. With selectPage true and the default -1, the page
            // selection is cleared and PageNumberToCopy goes back to -1.
            if (selectPage && node is DocReviewNode document) document.SelectedPageIndex = pageIndex;
            // Setting the list's item can raise List_SelectionChanged, which checks Contains so
            // the node is not added twice to _selectedNodes.
            _list.SelectedItem = node;
            ScrollNodeIntoView(node);
            // Raised after the selection and the optional page are set, followed by UpdateMenu, so
            // menu handlers see the new state.
            DocumentSelectionChanged?.Invoke(this, EventArgs.Empty);
            UpdateMenu?.Invoke(this, EventArgs.Empty);
        }

        public void ScrollNodeIntoView(INode node)
        {
            _list.ScrollIntoView(node);
        }

        public void ScrollToNode(int index)
        {
            // An index outside the nodes is ignored, with no scrolling.
            if (index >= 0 && index < _nodes.Count) _list.ScrollIntoView(_nodes[index]);
        }

        public bool IsSelectedDocumentExpanded()
        {
            return _selectedItem is DocReviewNode document && document.IsExpanded;
        }

        public void ClearNodes()
        {
            // Clears the selection before replacing the collection, because the Nodes setter does
            // not touch the selection. No selection events are raised.
            _selectedNodes.Clear();
            _selectedItem = null;
            Nodes = new ObservableCollection<INode>();
        }

        /// <summary>Whether the selected documents can be rejected (one of them is not) or unrejected (one is).</summary>
        public void CanRejectUnreject(out bool canReject, out bool canUnreject)
        {
            // The batch node is skipped by OfType. Example: two selected documents, one rejected,
            // give true for both flags; with no document selected both are false.
            var documents = _selectedNodes.OfType<DocReviewNode>().ToList();
            canReject = documents.Any(d => !d.IsRejected);
            canUnreject = documents.Any(d => d.IsRejected);
        }

        public void ToggleMarkMode()
        {
            // Applies the new mode to the document nodes present now. Nodes added later keep their
            // own IsMarkMode, since Adopt does not set it.
            IsMarkMode = !IsMarkMode;
            foreach (var document in _nodes.OfType<DocReviewNode>()) document.IsMarkMode = IsMarkMode;
        }

        /// <summary>In mark mode, marks the selected document as looked at.</summary>
        public void MarkDocument()
        {
            // Marks every selected document node, not only the first one.
            foreach (var document in _selectedNodes.OfType<DocReviewNode>()) document.UserActed = true;
            UpdateMenu?.Invoke(this, EventArgs.Empty);
        }

        public static void SetCancelMouseDown(bool cancel)
        {
            _cancelMouseDown = cancel;
        }

        #endregion

        #region class selection and thumbnails

        /// <summary>Shows the class selection of the selected document with the classes it may take.</summary>
        public void ShowClassSelectionDropdown(List<string> classNames)
        {
            // Nothing happens unless a document node is selected. That node becomes
            // DocReviewNode.SelectedInstance.
            if (!(_selectedItem is DocReviewNode document)) return;
            DocReviewNode.SelectedInstance = document;
            var box = document.DocumentClassSelectionComboBox;
            box.ItemsSource = classNames;
            // If the node's class is not among classNames, the box shows no selection. If a
            // handler from an earlier show is still attached, this assignment reaches
            // ClassBox_SelectionChanged with the current class and returns there early.
            box.SelectedItem = document.DocumentClass;
            box.Visibility = Visibility.Visible;
            // Removing before adding keeps exactly one subscription, however often the dropdown is
            // shown.
            box.SelectionChanged -= ClassBox_SelectionChanged;
            box.SelectionChanged += ClassBox_SelectionChanged;
            box.IsDropDownOpen = true;
        }

        public void HideClassSelectionDropdown()
        {
            if (_selectedItem is DocReviewNode document) document.DocumentClassSelectionComboBox.Visibility = Visibility.Collapsed;
        }

        public void FocusClassSelectionDropDown()
        {
            if (_selectedItem is DocReviewNode document) document.DocumentClassSelectionComboBox.Focus();
        }

        /// <summary>The class chosen: the control may cancel the change; otherwise the node shows it.</summary>
        private void ClassBox_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            var box = (ClassSelectionComboBox)sender;
            // Finds the node by its combo box rather than by the selection, because the selection
            // may have moved since the dropdown opened.
            var document = _nodes.OfType<DocReviewNode>().FirstOrDefault(d => d.DocumentClassSelectionComboBox == box);
            string name = box.SelectedItem as string;
            // An empty choice, or the class the node already has, raises nothing.
            if (document == null || string.IsNullOrEmpty(name) || name == document.DocumentClass) return;
            var args = new DocumentClassChangedInternalEventArgs { NewClassName = name };
            DocumentClassChanged?.Invoke(this, args);
            // The box is hidden whether or not the change is cancelled.
            box.Visibility = Visibility.Collapsed;
            // Applies the handler's NewClassName, which may differ from the pick. Example: the
            // third document picks "Letter"; if nothing cancels, its label becomes "3: Letter".
            if (!args.Cancel) document.DocumentClass = args.NewClassName;
        }

        /// <summary>Turns the thumbnails of a document (one page, or all with -1) by an angle.</summary>
        public void RotateThumbnails(DocReviewNode node, int angle, int pageIndex)
        {
            for (int i = 0; i < node.ImageList.Items.Count; i++)
            {
                // With -1 every page turns. A pageIndex outside the pages matches none, so nothing
                // turns.
                if (pageIndex != -1 && i != pageIndex) continue;
                var image = (DocReviewImage)node.ImageList.Items[i];
                // The angle builds up modulo 360. Example: 270 + 180 gives 90. A negative turn can
                // leave -90, which Reload maps through ((-1 % 4) + 4) % 4 = 3, the 270-degree
                // rotation.
                image.Angle = (image.Angle + angle) % 360;
                node.RedrawThumbnail(i);
            }
        }

        public void RedrawThumbnail(DocReviewNode node, int pageIndex)
        {
            node.RedrawThumbnail(pageIndex);
        }

        #endregion

        #region user actions

        private void List_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // While mouse-down is cancelled, the list's own selection still changes, but the
            // tree's record of it does not follow.
            if (_cancelMouseDown) return;
            // Removals are applied before additions, so a node that is both removed and added ends
            // up selected and highlighted.
            foreach (INode node in e.RemovedItems) { _selectedNodes.Remove(node); SetSelected(node, false); }
            foreach (INode node in e.AddedItems) { if (!_selectedNodes.Contains(node)) _selectedNodes.Add(node); SetSelected(node, true); }
            // The list's SelectedItem becomes the node that commands act on, or null when nothing
            // is selected.
            _selectedItem = _list.SelectedItem as INode;
            SelectionType = _selectedNodes.Count > 1 ? DocReviewTreeSelectionType.Nodes : DocReviewTreeSelectionType.Single;
            // An empty selection raises DocumentDeselected instead of DocumentSelectionChanged.
            // UpdateMenu follows in both cases.
            if (_selectedNodes.Count == 0) DocumentDeselected?.Invoke(this, EventArgs.Empty);
            else DocumentSelectionChanged?.Invoke(this, EventArgs.Empty);
            UpdateMenu?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>The keys of the tree: Delete deletes the page (or document), + and - expand and collapse, the rest goes to the control.</summary>
        private void List_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            var document = _selectedItem as DocReviewNode;
            switch (e.Key)
            {
                case Key.Delete:
                    // A page is deleted only when one is selected and its node is expanded.
                    // Otherwise DeleteDocument is raised, even when the batch node or nothing is
                    // selected.
                    if (document != null && document.IsPageSelected && document.IsExpanded) DeletePage?.Invoke(this, EventArgs.Empty);
                    else DeleteDocument?.Invoke(this, EventArgs.Empty);
                    e.Handled = true;
                    return;
                // Key.Add and Key.Subtract are the numeric keypad's plus and minus keys.
                case Key.Add:
                    if (document != null) { document.Expand(); DocumentExpanded?.Invoke(this, EventArgs.Empty); }
                    e.Handled = true;
                    return;
                case Key.Subtract:
                    if (document != null) { document.Collapse(); DocumentCollapsed?.Invoke(this, EventArgs.Empty); }
                    e.Handled = true;
                    return;
            }
            // Only keys the switch does not handle get here, and they are passed on without being
            // marked handled.
            KeyPressed?.Invoke(this, e);
        }

        private void Nodes_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            // A Reset, as raised by Clear, carries neither item list, so nothing is adopted or
            // deselected for it.
            if (e.NewItems != null)
                foreach (INode node in e.NewItems) Adopt(node);
            if (e.OldItems != null)
                foreach (INode node in e.OldItems) { _selectedNodes.Remove(node); if (_selectedItem == node) _selectedItem = null; }
        }

        /// <summary>A node shown by the tree: it knows its tree, and its menu items raise the tree's commands.</summary>
        private void Adopt(INode node)
        {
            if (node is DocReviewBatchNode batch) batch.TreeParent = this;
            // The TreeParent check makes a node already adopted by this tree skip the handler
            // wiring below, so its menu items never raise a command twice when it is adopted
            // again.
            if (!(node is DocReviewNode document) || document.TreeParent == this) return;
            document.TreeParent = this;
            // The tree is the sender and the arguments are empty, so a handler learns which
            // document to move from the selection, not from the item clicked.
            document.MoveToBeginMenuItem.Click += (s, e) => MoveToBegin?.Invoke(this, EventArgs.Empty);
            document.MoveUpMenuItem.Click += (s, e) => MoveUp?.Invoke(this, EventArgs.Empty);
            document.MoveDownMenuItem.Click += (s, e) => MoveDown?.Invoke(this, EventArgs.Empty);
            document.MoveToEndMenuItem.Click += (s, e) => MoveToEnd?.Invoke(this, EventArgs.Empty);
            // Any change of page in a node asks the host to update its image viewer.
            document.ImageList.SelectionChanged += (s, e) => UpdateImageViewer?.Invoke(this, EventArgs.Empty);
        }

        private static void SetSelected(INode node, bool selected)
        {
            // Node types other than these two are left unchanged.
            if (node is DocReviewNode document) document.IsSelected = selected;
            else if (node is DocReviewBatchNode batch) batch.IsSelected = selected;
        }

        #endregion
    }
}
