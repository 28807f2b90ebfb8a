/*
 * Shows a document subset's folders, documents and pages as a tree in BatchTree2. The tree is
 * built as one flat Nodes collection in which each open row is directly followed by the rows of
 * its visible descendants. Child nodes are created lazily when a row opens, and _expandedItems
 * remembers which items were open so that re-inserted rows regain that state. ListChanged handlers
 * on every folder, document and page list in the subset keep the rows in step with model edits.
 * Bound selection collections drive the tree's selection, and BatchTreeSelectedItemsChanged writes
 * the tree's selection back into them, which then sets the active document, page and folder.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Galtarix.ProjectBuilder.Core.ViewModels.Documents;
using Galtarix.Shared.WPF;
using Galtarix.Shared.WPF.TreeList;
using Galtarix.Transformation;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.ProjectBuilder.DocumentSetUI
{
    /// <summary>
    /// Control to display the batch structure in the ProjectBuilder
    /// </summary>
    public partial class BatchViewerControl2 : UserControl
    {
        /// <summary>
        /// The DP backing the ActiveDocumentSubSet property.
        /// </summary>
        public static readonly DependencyProperty ActiveDocumentSubSetProperty =
            DependencyProperty.Register("ActiveDocumentSubSet", typeof(Galtarix.Transformation.Interfaces.IDocumentSubSet), typeof(BatchViewerControl2), new FrameworkPropertyMetadata(
                null,
                OnActiveDocumentSubSetChanged));

        /// <summary>
        /// The DP backing the ActivePage property.
        /// </summary>
        public static readonly DependencyProperty ActivePageProperty =
           DependencyProperty.Register("ActivePage", typeof(PageInfo),
                typeof(BatchViewerControl2), new FrameworkPropertyMetadata(
                    null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault));

        /// <summary>
        /// The DP backing the SelectedPages property.
        /// </summary>
        public static readonly DependencyProperty SelectedPagesProperty =
           DependencyProperty.Register("SelectedPages", typeof(System.Collections.ObjectModel.ObservableCollection<PageInfo>),
                typeof(BatchViewerControl2), new FrameworkPropertyMetadata(
                    null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, OnSelectedItemsChanged<PageInfo>));

        /// <summary>
        /// The DP backing the ActiveFolder property.
        /// </summary>
        public static readonly DependencyProperty ActiveFolderProperty =
           DependencyProperty.Register("ActiveFolder", typeof(FolderInfo),
                typeof(BatchViewerControl2), new FrameworkPropertyMetadata(
                    null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault));

        /// <summary>
        /// The DP backing the SelectedFolders property.
        /// </summary>
        public static readonly DependencyProperty SelectedFoldersProperty =
           DependencyProperty.Register("SelectedFolders", typeof(System.Collections.ObjectModel.ObservableCollection<FolderInfo>),
                typeof(BatchViewerControl2), new FrameworkPropertyMetadata(
                    null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, OnSelectedItemsChanged<FolderInfo>));

        /// <summary>
        /// The DP backing the ActiveDocument property.
        /// </summary>
        public static readonly DependencyProperty ActiveDocumentProperty =
           DependencyProperty.Register("ActiveDocument", typeof(IDocument),
                typeof(BatchViewerControl2), new FrameworkPropertyMetadata(
                    null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault));

        /// <summary>
        /// The DP backing the SelectedDocuments property.
        /// </summary>
        public static readonly DependencyProperty SelectedDocumentsProperty =
           DependencyProperty.Register("SelectedDocuments", typeof(System.Collections.ObjectModel.ObservableCollection<IDocument>),
                typeof(BatchViewerControl2), new FrameworkPropertyMetadata(
                    null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, OnSelectedItemsChanged<IDocument>));

        /// <summary>
        /// Keys are the item types PageInfo, FolderInfo and IDocument. Each holds the collection
        /// currently bound to the matching Selected* property, so SetSelectedItems can detach its
        /// handler from the previous collection of that type.
        /// </summary>
        private readonly Dictionary<Type, System.Collections.IList> _typeToCollection;
        /// <summary>
        /// Model items whose rows were opened by OnNodeExpand and not collapsed since; cleared when
        /// the subset changes. ExpandNodes reads it to restore the open state of rows that are
        /// added again.
        /// </summary>
        private readonly HashSet<IBatchTreeItem> _expandedItems;
        /// <summary>
        /// Every binding list that currently has OnListChanged attached. It is checked before
        /// subscribing so that no list gets the handler twice, and ClearListChangedHandler walks it
        /// to detach them all.
        /// </summary>
        private IList<IBindingList> _subscribedList;

        /// <summary>
        /// Flat row source for BatchTree2 in depth-first order, so opening or closing a node
        /// inserts or removes one contiguous range of rows after it.
        /// </summary>
        public CustomObservableCollection<TreeNode> Nodes { get; set; }

        /// <summary>
        /// Instantiates the BatchViewer.
        /// </summary>
        public BatchViewerControl2()
        {
            _typeToCollection = new Dictionary<Type, System.Collections.IList>();
            _expandedItems = new HashSet<IBatchTreeItem>();
            _subscribedList = new List<IBindingList>();

            Nodes = new CustomObservableCollection<TreeNode>();
            LocalizationHelper.SuppressBamlLocalization(InitializeComponent);
            // ItemsSource can only be set after InitializeComponent has created BatchTree2.
            BatchTree2.ItemsSource = Nodes;

            // These are static TreeNode events, so they fire for nodes of any tree; the expand and
            // collapse handlers ignore nodes that are not rows in this control's Nodes.
            TreeNode.NodeExpand += OnNodeExpand;
            TreeNode.NodeCollapse += OnNodeCollapse;
            TreeNode.NodeHasChildren += OnNodeHasChildren;

            // Open Doc
            MouseDoubleClick += (o, e) =>
            {
                // Hit-test the row under the pointer; a double-click outside any row yields null
                // and does nothing.
                Point pt = e.GetPosition(BatchTree2);
                TreeListItem item = BatchTree2.GetTreeListItemFromPoint(pt);

                if (item != null)
                {
                    BatchTreeNode batchTreeNode = item.DataContext as BatchTreeNode;

                    // Only a row that is already selected reacts, and folder rows are excluded, so
                    // double-clicking a folder never runs the show command.
                    if (batchTreeNode != null && BatchTree2.SelectedItems.Contains(batchTreeNode))
                    {
                        if (this.DataContext is DocumentSubSetViewModel && !(batchTreeNode.BatchTreeItem is FolderInfo))
                        {
                            var docSubSetVm = this.DataContext as DocumentSubSetViewModel;
                            docSubSetVm.ParentDocumentSetVm.DocSetManagement.ShowDocumentCommand.Execute(null);
                        }
                    }
                }
            };
        }

        public PageInfo ActivePage
        {
            get { return (PageInfo)GetValue(ActivePageProperty); }
            set { SetValue(ActivePageProperty, value); }
        }

        public ObservableCollection<PageInfo> SelectedPages
        {
            get { return (ObservableCollection<PageInfo>)GetValue(SelectedPagesProperty); }
            set { SetValue(SelectedPagesProperty, value); }
        }

        public FolderInfo ActiveFolder
        {
            get { return (FolderInfo)GetValue(ActiveFolderProperty); }
            set { SetValue(ActiveFolderProperty, value); }
        }

        public ObservableCollection<FolderInfo> SelectedFolders
        {
            get { return (ObservableCollection<FolderInfo>)GetValue(SelectedFoldersProperty); }
            set { SetValue(SelectedFoldersProperty, value); }
        }

        public IDocument ActiveDocument
        {
            get { return (IDocument)GetValue(ActiveDocumentProperty); }
            set { SetValue(ActiveDocumentProperty, value); }
        }

        public ObservableCollection<IDocument> SelectedDocuments
        {
            get { return (ObservableCollection<IDocument>)GetValue(SelectedDocumentsProperty); }
            set { SetValue(SelectedDocumentsProperty, value); }
        }

        /// <summary>
        /// Shared change callback for the three Selected* properties. Each registration closes over
        /// its own item type, so a value of any other type arrives as null, which only unhooks the
        /// previous collection.
        /// </summary>
        private static void OnSelectedItemsChanged<T>(DependencyObject d, DependencyPropertyChangedEventArgs e)
            where T : IBatchTreeItem
        {
            ObservableCollection<T> value = e.NewValue as ObservableCollection<T>;
            BatchViewerControl2 control = (BatchViewerControl2)d;
            control.SetSelectedItems(value);
        }

        //Indicates whether selection events should be handled or not.
        private bool IgnoreSelectionEvents { get; set; }

        /// <summary>
        /// Allows to quickly update the treeview to show changes made in the batch XML.
        /// </summary>
        /// <param name="newValue">New selection.</param>
        private void SetSelectedItems<T>(ObservableCollection<T> newValue)
            where T : IBatchTreeItem
        {
            // The previous collection for this item type is unhooked, the new one is hooked, and
            // its current contents are replayed as a single Add so that the tree shows them
            // selected.
            Type type = typeof(T);

            ObservableCollection<T> oldValue = _typeToCollection.ContainsKey(type)
                ? _typeToCollection[type] as ObservableCollection<T> : null;

            if (!ReferenceEquals(oldValue, newValue) && oldValue != null)
            {
                oldValue.CollectionChanged -= SelectedItemsCollectionChangedImpl<T>;
            }

            _typeToCollection[type] = newValue;

            if (newValue != null)
            {
                newValue.CollectionChanged += SelectedItemsCollectionChangedImpl<T>;
            }

            // An empty collection needs no replay. The replay runs with IgnoreSelectionEvents set
            // so that the selection changes it causes in the tree are not copied back into the
            // same collection.
            if (newValue != null && newValue.Count > 0)
            {
                IgnoreSelectionEvents = true;
                SelectedItemsCollectionChangedImpl<T>(null, new System.Collections.Specialized.NotifyCollectionChangedEventArgs(
                    System.Collections.Specialized.NotifyCollectionChangedAction.Add, newValue));
                IgnoreSelectionEvents = false;
            }
        }

        /// <summary>
        /// Mirrors edits of a bound selection collection onto the tree; only Add, Remove and Reset
        /// change the tree selection.
        /// </summary>
        private void SelectedItemsCollectionChangedImpl<T>(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
            where T : IBatchTreeItem
        {
            if (e.Action == System.Collections.Specialized.NotifyCollectionChangedAction.Add)
            {
                // Ancestor rows are opened first so that each added item has a row that can be
                // selected.
                ExpandSelectedItems(e.NewItems.OfType<T>());

                BatchTree2.AddSelectedItems(e.NewItems.OfType<IBatchTreeItem>());
            }
            else if (e.Action == System.Collections.Specialized.NotifyCollectionChangedAction.Remove)
            {
                BatchTree2.RemoveSelectedItems(e.OldItems.OfType<IBatchTreeItem>());
            }
            else if (e.Action == System.Collections.Specialized.NotifyCollectionChangedAction.Reset)
            {
                // A Reset carries no item list, so the tree resets its selection by item type
                // instead.
                BatchTree2.ResetSelectedItems<T>();
            }
        }

        /// <summary>
        /// Expands required items that are selected in the ProjectBuilder
        /// </summary>
        /// <param name="newSelectedItems">Selected nodes that need be shown</param>
        private void ExpandSelectedItems<T>(IEnumerable<T> newSelectedItems)
            where T : IBatchTreeItem
        {
            // Only items without a row in Nodes need their ancestors opened; items that are
            // already shown can be selected directly.
            HashSet<IBatchTreeItem> itemsCurrentlyInTree = new HashSet<IBatchTreeItem>(this.Nodes.Cast<BatchTreeNode>().Select(node => node.BatchTreeItem));
            List<T> itemsNotCurrentlyInTree = newSelectedItems.Where(item => !itemsCurrentlyInTree.Contains(item)).ToList();

            foreach (T newSelectedItem in itemsNotCurrentlyInTree)
            {
                List<IBatchTreeItem> itemsToExpand = new List<IBatchTreeItem>();
                PageInfo pageInfo = newSelectedItem as PageInfo;
                // Ancestors are collected nearest first: a page adds its owner document and then
                // the folders above it, and a document adds its folders. A selected folder adds
                // nothing, so its own ancestors are not opened here.
                if (pageInfo != null && pageInfo.OwnerDocument != null)
                {
                    itemsToExpand.Add(pageInfo.OwnerDocument);
                    GetParentFolders(pageInfo.OwnerDocument.ParentFolderInfo, itemsToExpand);
                }

                // The test is on the concrete Document type, not on IDocument.
                if (newSelectedItem is Document)
                {
                    Document doc = newSelectedItem as Document;
                    GetParentFolders(doc.ParentFolderInfo, itemsToExpand);
                }

                // Opening runs root first because OnNodeExpand acts only on a node that is already
                // in Nodes. Example: page P in document D in folder F under root R collects [D, F,
                // R]; reversed, this gives R, F, D, so each opened row inserts the next node to
                // open.
                IEnumerable<IBatchTreeItem> orderedItems = itemsToExpand.AsEnumerable().Reverse();

                // Each item's Tag is expected to hold its BatchTreeNode; items whose Tag is
                // anything else are skipped.
                foreach (var batchTreeNode in orderedItems.Select(expand => expand.Tag).OfType<BatchTreeNode>())
                {
                    batchTreeNode.IsExpanded = true;
                }
            }
        }

        /// <summary>
        /// Recursively fills the list using parent folder search.
        /// </summary>
        /// <param name="parentFolder">Parent folder.</param>
        /// <param name="itemsToExpand">List of items to expand. Should never be null.</param>
        private static void GetParentFolders(FolderInfo parentFolder, List<IBatchTreeItem> itemsToExpand)
        {
            // Walks upward from parentFolder to the root and appends each folder, so the list ends
            // up nearest first. A null start adds nothing.
            for (; parentFolder != null; parentFolder = parentFolder.ParentFolder)
            {
                // add parent FolderInfo object to list
                itemsToExpand.Add(parentFolder);
            }
        }

        /// <summary>
        /// Applies one add, move or delete reported by a model list to the rows and the cached
        /// children. The parent must have a row in Nodes. A folder parent without one gets its
        /// ancestors opened, and any parent still without a row raises ArgumentException.
        /// </summary>
        private void HandleListChanges(
            ExtendedListChangedEventArgs exArgs,
            IBatchTreeItem curObj,
            IBatchTreeItem parentObject)
        {
            BatchTreeNode parentNode =
                this.Nodes.Cast<BatchTreeNode>().FirstOrDefault(curNode => curNode.BatchTreeItem == parentObject);

            if (parentNode == null)
            {
                // Add tree item
                FolderInfo parentFolderNode = parentObject as FolderInfo;

                // If parent node does not yet exist, add it. When a new root folder is added to the project,
                // the new root folder and its subtree is added to the UI.
                // If folder is add in this way, also make sure that the parent folders are added.
                // It could occur that the parentFolders of a rootFolder are different comparing to the
                // root folder shown in the UI.
                if (parentFolderNode != null)
                {
                    List<IBatchTreeItem> itemsToExpand = new List<IBatchTreeItem>();
                    // Starting one level above the folder opens every ancestor, which inserts the
                    // folder's own row as a child of the last one opened.
                    GetParentFolders(parentFolderNode.ParentFolder, itemsToExpand);

                    foreach (var batchTreeNode in
                        itemsToExpand.AsEnumerable().Reverse().Select(expand => expand.Tag).OfType<BatchTreeNode>())
                    {
                        batchTreeNode.IsExpanded = true;
                    }
                }

                // Search again, since opening the ancestors may have inserted the parent's row.
                parentNode =
                this.Nodes.Cast<BatchTreeNode>().FirstOrDefault(curNode => curNode.BatchTreeItem == parentObject);

                if (parentNode == null)
                {
                    throw new ArgumentException("HandleListChanges is called with invalid parent node!");
                }
            }

            var selectedItemMoved = exArgs.ListChangedType == ListChangedType.ItemMoved;
            var newSubItem = exArgs.ListChangedType == ListChangedType.ItemAdded;

            // Remove an existing selected item
            BatchTreeNode existingSelectedNode =
               this.Nodes.Cast<BatchTreeNode>()
                   .FirstOrDefault(curNode => curNode.BatchTreeItem == curObj);

            // A move removes the old row and re-adds it through AddBatchTreeNode, which moves both
            // the cached child and the row to the item's new index among the parent's children.
            if (selectedItemMoved)
            {
                // Remove existing selected index and add a new one at the right place
                this.Nodes.Remove(existingSelectedNode);
                AddBatchTreeNode(curObj, parentNode);
            }
            if (newSubItem)
            {
                // The parent is opened first because AddBatchTreeNode inserts a visible row only
                // under an open parent.
                parentNode.IsExpanded = true;
                AddBatchTreeNode(curObj, parentNode);
            }
            if (exArgs.ListChangedType == ListChangedType.ItemDeleted)
            {
                // The descendant rows of an open row follow it in Nodes, so they are removed with
                // the same call OnNodeCollapse uses before the row itself is removed.
                if (existingSelectedNode != null && existingSelectedNode.IsExpanded)
                {
                    Nodes.RemoveRange(existingSelectedNode, existingSelectedNode.AllVisibleChildren.Count());
                }
                this.Nodes.Remove(existingSelectedNode);
                // Dropping the cached child keeps a later expand from showing the deleted item
                // again, because OnNodeExpand reuses cached children when there are any.
                BatchTreeNode cachedNode = parentNode.Children.Cast<BatchTreeNode>().FirstOrDefault(c => c.BatchTreeItem == curObj);
                if (cachedNode != null)
                {
                    parentNode.Children.Remove(cachedNode);
                }
            }

            // The parent refreshes its display after every change; the changed node refreshes only
            // when it had a row.
            parentNode.UpdateItem();
            if (existingSelectedNode != null)
            {
                existingSelectedNode.UpdateItem();
            }
        }

        /// <summary>
        /// Places curObj's node among parentNode's cached children at the index the model reports,
        /// creating the node if needed. It then inserts the node's row when the parent is open.
        /// </summary>
        private void AddBatchTreeNode(IBatchTreeItem curObj, BatchTreeNode parentNode)
        {
            BatchTreeNode childNode = parentNode.Children.Cast<BatchTreeNode>().FirstOrDefault(c => c.BatchTreeItem == curObj);

            var childItemsTopDown = parentNode.BatchTreeItem.GetChildNodes().ToList();
            bool isAlreadyChild = childNode != null;

            if (!isAlreadyChild)
            {
                // The loop index doubles as the insert position, which keeps the cached children
                // in model order. Example: if the model lists [A, B, C] and B is new, B is
                // inserted at index 1.
                for (int i = 0; i < childItemsTopDown.Count; i++)
                {
                    if (childItemsTopDown[i] == curObj)
                    {
                        childNode = new BatchTreeNode { BatchTreeItem = curObj };
                        parentNode.Children.Insert(i, childNode);
                        break;
                    }
                }
            }
            else
            {
                // An existing child node is kept and placed at the item's current position.
                parentNode.Children.Remove(childNode);
                parentNode.Children.Insert(childItemsTopDown.IndexOf(curObj), childNode);
            }

            // Under a collapsed parent only the cached children are placed; rows come on expand.
            if (!parentNode.IsExpanded)
                return;

            // Checking Nodes first avoids a second row for an item that already has one.
            isAlreadyChild = Nodes.Cast<BatchTreeNode>().FirstOrDefault(curNode => curNode.BatchTreeItem == curObj) != null;
            if (!isAlreadyChild)
            {
                // Row index = the parent's row + the child's position among the parent's visible
                // descendants + 1. Example: a parent at row 4 and a child at index 2 of its
                // visible descendants gives row 7.
                int index = Nodes.IndexOf(parentNode) + parentNode.AllVisibleChildren.IndexOf(childNode) + 1;
                Nodes.Insert(index, childNode);
            }

            // Restores the remembered open state of the added node and of its visible descendants.
            ExpandNodes(childNode);
        }

        private void ExpandNodes(BatchTreeNode node)
        {
            if (node != null)
            {
                // A node is open exactly when its item is in _expandedItems. Recursing through the
                // visible descendants applies this to the whole visible subtree.
                node.IsExpanded = _expandedItems.Contains(node.BatchTreeItem);

                IList<TreeNode> allNodes = node.AllVisibleChildren;
                foreach (var item in allNodes.Cast<BatchTreeNode>())
                {
                    item.IsExpanded = _expandedItems.Contains(item.BatchTreeItem);
                    ExpandNodes(item);
                }
            }
        }

        /// <summary>
        /// Handles updating of the BatchViewer.
        /// </summary>
        /// <param name="sender">List of pages of the current document.</param>
        /// <param name="e">Event args.</param>
        private void OnListChanged(object sender, ListChangedEventArgs e)
        {
            // Only ExtendedListChangedEventArgs carries the changed item; plain
            // ListChangedEventArgs are ignored.
            ExtendedListChangedEventArgs exArgs = e as ExtendedListChangedEventArgs;
            if (exArgs != null)
            {
                bool newSubItem = exArgs.ListChangedType == ListChangedType.ItemAdded;
                bool deleted = exArgs.ListChangedType == ListChangedType.ItemDeleted;

                // The item's type picks the parent whose row is updated: a page's owner document,
                // a document's folder, or a folder's parent folder.
                PageInfo curObj = exArgs.Item as PageInfo;
                if (curObj != null)
                {
                    HandleListChanges(exArgs, curObj, curObj.OwnerDocument);
                }

                IDocument doc = exArgs.Item as IDocument;
                if (doc != null)
                {
                    HandleListChanges(exArgs, doc, doc.ParentFolderInfo);

                    // A deleted document's page list is unhooked and an added document's page list
                    // is hooked, so later page edits inside it keep reaching this handler.
                    if (deleted)
                    {
                        UnsubscribeDocumentChangedEvents(doc);
                    }
                    else if (newSubItem)
                    {
                        SubscribeDocumentChangedEvents(doc);
                    }
                }

                FolderInfo folder = exArgs.Item as FolderInfo;
                if (folder != null)
                {
                    HandleListChanges(exArgs, folder, folder.ParentFolder);
                    // For a folder, the lists of its whole subtree are hooked or unhooked, which
                    // covers everything added or removed along with it.
                    if (deleted)
                    {
                        UnsubscribeFolderChangedEvents(folder);
                    }
                    else if (newSubItem)
                    {
                        SubscribeFolderChangedEvents(folder);
                    }
                }
            }
        }

        /// <summary>
        /// Rebuilds the tree for a new subset: the old handlers and rows are dropped and the
        /// remembered open state is forgotten. Only a default subset gets a root row; any other
        /// value, including null, leaves the tree empty.
        /// </summary>
        private static void OnActiveDocumentSubSetChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            BatchViewerControl2 viewer = (BatchViewerControl2)d;

            IDocumentSubSet newSubSet = e.NewValue as IDocumentSubSet;

            if (viewer.Nodes.Count > 0)
            {
                viewer.ClearListChangedHandler();

                // Remove old items.
                viewer.Nodes.Clear();
            }

            viewer._expandedItems.Clear();

            if (newSubSet != null && newSubSet.IsDefaultSubSet)
            {
                BatchTreeNode rootNode = new BatchTreeNode() { BatchTreeItem = newSubSet.RootFolder };

                // Add the new root item
                viewer.Nodes.Add(rootNode);

                // This hooks every list in the subset, not just the lists whose rows are shown.
                viewer.SubscribeFolderChangedEvents(newSubSet.RootFolder);

                rootNode.IsExpanded = true;

                // Invoking an empty action at Render priority first runs queued dispatcher work of
                // that priority or higher, so the new rows are laid out and rendered before the
                // callback returns.
                viewer.Dispatcher.Invoke(new System.Action(() => { }), System.Windows.Threading.DispatcherPriority.Render);
            }
        }

        /// <summary>
        /// Scrolls the active document into view
        /// </summary>
        public void ScrollActiveDocumentIntoView()
        {
        }

        #region Custom TreeView for Batch

        /// <summary>
        /// Expand item
        /// </summary>
        /// <param name="sender">Event sender</param>
        /// <param name="eventArgs">Event arguments</param>
        private void OnNodeExpand(object sender, EventArgs eventArgs)
        {
            // Inserts a node's descendant rows directly after it. On the first open, the children
            // are built from the model and cached in Children; later opens reuse the cached nodes
            // together with whichever of them are open.
            BatchTreeNode node = sender as BatchTreeNode;
            // The Nodes.Contains test keeps events from other trees, and from nodes without a row
            // here, from changing this list.
            if (node != null && Nodes.Contains(node))
            {
                IList<TreeNode> allNodes = node.AllVisibleChildren;
                if (!allNodes.Any())
                {
                    var newNodes = node.BatchTreeItem.GetChildNodes();

                    foreach (BatchTreeNode newNode in newNodes.Select(curItem => new BatchTreeNode { BatchTreeItem = curItem }))
                    {
                        node.Children.Add(newNode);
                    }

                    allNodes = node.Children;
                }

                Nodes.InsertRange(node, allNodes);
                // Recorded so that ExpandNodes reopens this item when its row is added again.
                _expandedItems.Add(node.BatchTreeItem);

                BatchTree2.TryToShowLastChild(node);
            }
        }

        /// <summary>
        /// Collapse item
        /// </summary>
        /// <param name="sender">Event sender</param>
        /// <param name="eventArgs">Event arguments</param>
        private void OnNodeCollapse(object sender, EventArgs eventArgs)
        {
            BatchTreeNode node = sender as BatchTreeNode;
            if (node != null && Nodes.Contains(node))
            {
                // Rows removed here may have been selected, so the resulting selection events are
                // suppressed while they go, and the collections are then synced once by the direct
                // call below.
                IgnoreSelectionEvents = true;

                Nodes.RemoveRange(node, node.AllVisibleChildren.Count());
                _expandedItems.Remove(node.BatchTreeItem);

                IgnoreSelectionEvents = false;
                BatchTreeSelectedItemsChanged(null, null);
            }
        }

        private void ClearListChangedHandler()
        {
            // Detaches every tracked list; this runs before the rows of an old subset are cleared.
            foreach (var item in _subscribedList)
            {
                item.ListChanged -= OnListChanged;
            }

            _subscribedList.Clear();
        }

        private void SubscribeDocumentChangedEvents(IDocument document)
        {
            // Only the page list is hooked. The _subscribedList check prevents a second handler
            // when the same list was already hooked through its folder.
            if (document != null && document.Pages != null && !_subscribedList.Contains(document.Pages))
            {
                document.Pages.ListChanged += OnListChanged;
                _subscribedList.Add(document.Pages);
            }
        }

        private void UnsubscribeDocumentChangedEvents(IDocument document)
        {
            if (document != null && document.Pages != null)
            {
                document.Pages.ListChanged -= OnListChanged;
                _subscribedList.Remove(document.Pages);
            }
        }

        private void SubscribeFolderChangedEvents(FolderInfo folderInfo)
        {
            // Collects every binding list in the folder's subtree and hooks each one that is not
            // yet tracked; null lists are skipped.
            IList<IBindingList> bindingListCollection = new List<IBindingList>();            
            GetBindingListCollection(folderInfo, bindingListCollection);

            foreach (var curBindingList in
                bindingListCollection.Where(curBindingList => curBindingList != null))
            {
                if (!_subscribedList.Contains(curBindingList))
                {
                    curBindingList.ListChanged += OnListChanged;
                    _subscribedList.Add(curBindingList);
                }
            }
        }

        private void UnsubscribeFolderChangedEvents(FolderInfo folderInfo)
        {
            IList<IBindingList> bindingListCollection = new List<IBindingList>();            
            GetBindingListCollection(folderInfo, bindingListCollection);

            foreach (var curBindingList in
                bindingListCollection.Where(curBindingList => curBindingList != null))
            {
                curBindingList.ListChanged -= OnListChanged;
                _subscribedList.Remove(curBindingList);
            }
        }

        private static void GetBindingListCollection(FolderInfo folderInfo, IList<IBindingList> bindingListCollection)
        {            
            // Appends depth-first: the folder's subfolder list, its document list and each
            // document's page list, then the same for every subfolder. A null folder adds nothing.
            if (folderInfo != null)
            {
                // Get the document items...
                bindingListCollection.Add(folderInfo.SubFolders);
                bindingListCollection.Add(folderInfo.Documents);

                foreach (IDocument doc in folderInfo.Documents)
                {
                    bindingListCollection.Add(doc.Pages);
                }

                // ...and folder items
                foreach (FolderInfo folder in folderInfo.SubFolders)
                {                    
                    GetBindingListCollection(folder, bindingListCollection);
                }
            }
        }

        /// <summary>
        /// Checks whether the node has child nodes
        /// </summary>
        /// <param name="sender">Event sender</param>
        /// <param name="eventArgs">Event arguments</param>
        private void OnNodeHasChildren(object sender, NodeHasChildrenEventArgs eventArgs)
        {
            BatchTreeNode node = sender as BatchTreeNode;
            if (node != null)
            {
                // determine if node has children
                eventArgs.HasChildren = node.BatchTreeItem.GetChildNodes().Any();
            }
        }

        /// <summary>
        /// check, if all items in tree which are in 'collection', are selected in tree. Selects missing items.
        /// </summary>
        /// <typeparam name="T">any item of tree</typeparam>
        /// <param name="collection">list of objects, tree should indicate as selected</param>
        private bool CheckForChangedSelectedItems<T>(System.Collections.ObjectModel.ObservableCollection<T> collection)
            where T : class, IBatchTreeItem
        {
            // Makes the bound collection equal, as a set, to the tree's selected items of type T
            // and reports whether it changed; a null collection reports false. Example: with {A,
            // B} selected in the tree and [B, C] in the collection, A is appended and C is
            // removed, leaving [B, A], and the method returns true.
            if (collection != null)
            {
                HashSet<T> selectedItems = new HashSet<T>(
                    this.BatchTree2.SelectedNodes
                    .Cast<BatchTreeNode>()
                    .Where(treeNode => treeNode.BatchTreeItem is T)
                    .Select(treeNode => treeNode.BatchTreeItem as T));

                if (selectedItems.SetEquals(collection))
                {
                    return false;
                }

                HashSet<T> toAdd = new HashSet<T>(selectedItems.Where(item => !collection.Contains(item)));
                HashSet<T> toRemove = new HashSet<T>(collection.Where(item => !selectedItems.Contains(item)));

                if (toAdd.Count > 0 || toRemove.Count > 0)
                {
                    // suspend collection modifying event handling, because we are coming from tree selected changed, and add/remove modifies the tree selection
                    collection.CollectionChanged -= SelectedItemsCollectionChangedImpl<T>;

                    // Added items go to the end, so index 0 holds the oldest item still selected,
                    // which is the one BatchTreeSelectedItemsChanged makes active.
                    foreach (var item in toAdd)
                    {
                        collection.Add(item);
                    }
                    foreach (var item in toRemove)
                    {
                        collection.Remove(item);
                    }

                    // resume collection modifying event handling
                    collection.CollectionChanged += SelectedItemsCollectionChangedImpl<T>;
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// update binded collections to selected items
        /// </summary>
        private void BatchTreeSelectedItemsChanged(object sender, SelectionChangedEventArgs e)
        {
            // This flag is set during replays and collapses so that selection changes made by this
            // control are not copied back.
            if (IgnoreSelectionEvents)
            {
                return;
            }

            // Documents are synced before pages so that SetActivePage sees the ActiveDocument
            // chosen here. A collection's first item is read only when that collection changed,
            // which also means it is not null.
            bool ar = CheckForChangedSelectedItems(SelectedDocuments);
            bool br = CheckForChangedSelectedItems(SelectedPages);
            bool cr = CheckForChangedSelectedItems(SelectedFolders);

            if (ar)
            {
                ActiveDocument = SelectedDocuments.Count > 0 ? SelectedDocuments[0] : null;
            }

            if (br)
            {
                SetActivePage();
            }

            if (cr)
            {
                ActiveFolder = SelectedFolders.Count > 0 ? SelectedFolders[0] : null;
            }
        }

        private void SetActivePage()
        {
            // The first selected page becomes active together with its owner document when no
            // document is active or the active one contains that page. Example: with D1 active and
            // a page of D2 selected alongside another row, both tests below fail and ActivePage is
            // cleared.
            if (SelectedPages.Count > 0)
            {
                if (ActiveDocument == null || ActiveDocument.Pages.Contains(SelectedPages[0]))
                {
                    // update current document 
                    ActiveDocument = SelectedPages[0].OwnerDocument;

                    // set active page
                    ActivePage = SelectedPages[0];
                    return;
                }
            }

            // Reached when the first page lies outside the active document; a page that is the
            // only selected row still becomes active and switches ActiveDocument to its owner.
            if (BatchTree2.SelectedNodes.Count == 1 && SelectedPages.Count == 1)
            {
                ActiveDocument = SelectedPages[0].OwnerDocument;
                ActivePage = SelectedPages[0];
                return;
            }

            ActivePage = null;
        }

        #endregion
    }
}
