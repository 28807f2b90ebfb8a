/*
 * Shows a document subset as a flat tree list. Folders, documents and pages are rows in Nodes,
 * which BatchTree2 displays; expanding a node inserts its child rows after it, and collapsing
 * removes them. Rows stay in step with the model through ListChanged subscriptions on every
 * folder's sub-folder, document and page binding lists, which OnListChanged routes to
 * HandleListChanges. Selection flows both ways: bound selection collections push into BatchTree2
 * through SetSelectedItems and their CollectionChanged handler, and tree selection is written back
 * by BatchTreeSelectedItemsChanged, which then picks the active document, page and folder.
 * IgnoreSelectionEvents and temporarily detached handlers stop each direction from echoing back,
 * while _expandedItems lets re-inserted nodes reopen as they were.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Threading;
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging;
using Galtarix.ProjectBuilder.Core.ViewModels.Documents;
using Galtarix.ProjectBuilder.Core.ViewModels.Documents.Interfaces;
using Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder;
using Galtarix.ProjectBuilder.Core.ViewModels.Viewer;
using Galtarix.Shared.WPF;
using Galtarix.Shared.WPF.Classes;
using Galtarix.Shared.WPF.TreeList;
using Galtarix.Transformation;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.ProjectBuilder.DocumentSetUI
{
    /// <summary>
    /// Interaction logic for BatchViewerControl.xaml
    /// </summary>
    public partial class BatchViewerControl : UserControl
    {
        /// <summary>
        /// Flat list of the visible rows, where an expanded node's descendants directly follow it;
        /// the constructor makes it BatchTree2's ItemsSource, so row order here is display order.
        /// </summary>
        public CustomObservableCollection<TreeNode> Nodes { get; set; }

        /// <summary>
        /// Changing this rebuilds the tree from scratch in OnActiveDocumentSubSetChanged, dropping
        /// all rows, subscriptions and remembered expansion.
        /// </summary>
        public static readonly DependencyProperty ActiveDocumentSubSetProperty =
            DependencyProperty.Register(nameof(ActiveDocumentSubSet), typeof(IDocumentSubSet),
                typeof(BatchViewerControl),
                new FrameworkPropertyMetadata(null, OnActiveDocumentSubSetChanged));

        public IDocumentSubSet ActiveDocumentSubSet
        {
            get => (IDocumentSubSet) GetValue(ActiveDocumentSubSetProperty);
            set => SetValue(ActiveDocumentSubSetProperty, value);
        }

        /// <summary>
        /// Written by SetActivePage from tree selection and flows back to the binding source by
        /// default.
        /// </summary>
        public static readonly DependencyProperty ActivePageProperty = DependencyProperty.Register(
            nameof(ActivePage), typeof(IPageInfo), typeof(BatchViewerControl),
            new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault));

        /// <summary>
        /// Replacing the collection rewires it through OnSelectedItemsChanged; the same generic
        /// callback serves pages, folders and documents, keyed by element type.
        /// </summary>
        public static readonly DependencyProperty SelectedPagesProperty = DependencyProperty.Register(
            nameof(SelectedPages), typeof(ObservableCollection<IPageInfo>), typeof(BatchViewerControl),
            new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault,
                OnSelectedItemsChanged<IPageInfo>));

        public static readonly DependencyProperty ActiveFolderProperty = DependencyProperty.Register(
            nameof(ActiveFolder), typeof(FolderInfo), typeof(BatchViewerControl),
            new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault));

        public static readonly DependencyProperty SelectedFoldersProperty = DependencyProperty.Register(
            nameof(SelectedFolders), typeof(ObservableCollection<FolderInfo>), typeof(BatchViewerControl),
            new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault,
                OnSelectedItemsChanged<FolderInfo>));

        public static readonly DependencyProperty ActiveDocumentProperty = DependencyProperty.Register(
            nameof(ActiveDocument), typeof(IDocument), typeof(BatchViewerControl),
            new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault));

        public static readonly DependencyProperty SelectedDocumentsProperty = DependencyProperty.Register(
            nameof(SelectedDocuments), typeof(ObservableCollection<IDocument>), typeof(BatchViewerControl),
            new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault,
                OnSelectedItemsChanged<IDocument>));

        public IPageInfo ActivePage
        {
            get => (IPageInfo) GetValue(ActivePageProperty);
            set => SetValue(ActivePageProperty, value);
        }

        public ObservableCollection<IPageInfo> SelectedPages
        {
            get => (ObservableCollection<IPageInfo>) GetValue(SelectedPagesProperty);
            set => SetValue(SelectedPagesProperty, value);
        }

        public FolderInfo ActiveFolder
        {
            get => (FolderInfo) GetValue(ActiveFolderProperty);
            set => SetValue(ActiveFolderProperty, value);
        }

        public ObservableCollection<FolderInfo> SelectedFolders
        {
            get => (ObservableCollection<FolderInfo>) GetValue(SelectedFoldersProperty);
            set => SetValue(SelectedFoldersProperty, value);
        }

        public IDocument ActiveDocument
        {
            get => (IDocument) GetValue(ActiveDocumentProperty);
            set => SetValue(ActiveDocumentProperty, value);
        }

        public ObservableCollection<IDocument> SelectedDocuments
        {
            get => (ObservableCollection<IDocument>) GetValue(SelectedDocumentsProperty);
            set => SetValue(SelectedDocumentsProperty, value);
        }

        /// <summary>
        /// A new value that is not an ObservableCollection of T becomes null through the as cast,
        /// so the old collection is detached and none is attached.
        /// </summary>
        private static void OnSelectedItemsChanged<T>(DependencyObject d, DependencyPropertyChangedEventArgs e)
            where T : IBatchTreeItem
        {
            var selectedItems = e.NewValue as ObservableCollection<T>;
            var batchViewerControl = (BatchViewerControl) d;
            batchViewerControl.SetSelectedItems(selectedItems);
        }

        /// <summary>
        /// Holds, per element type, the selection collection whose CollectionChanged is currently
        /// hooked, so it can be unhooked when the property gets a new collection; there is at most
        /// one entry per type.
        /// </summary>
        private readonly Dictionary<Type, IList> _typeToCollection = new Dictionary<Type, IList>();

        /// <summary>
        /// True while the control itself changes rows or tree selection, so
        /// BatchTreeSelectedItemsChanged returns at once instead of writing those changes back into
        /// the bound collections.
        /// </summary>
        private bool IgnoreSelectionEvents { get; set; }

        /// <summary>
        /// Detaches the handler from the previous collection of this type, records and hooks the
        /// new one, then replays its current items.
        /// </summary>
        private void SetSelectedItems<T>(ObservableCollection<T> newValue) where T : IBatchTreeItem
        {
            var type = typeof(T);
            var existingCollection = _typeToCollection.ContainsKey(type)
                ? _typeToCollection[type] as ObservableCollection<T>
                : null;
            if (!ReferenceEquals(existingCollection, newValue) && existingCollection != null)
            {
                existingCollection.CollectionChanged -= SelectedItemsCollectionChangedImpl<T>;
            }

            _typeToCollection[type] = newValue;
            if (newValue != null)
            {
                newValue.CollectionChanged += SelectedItemsCollectionChangedImpl<T>;
            }

            // CollectionChanged only reports later changes, so items already in a newly assigned
            // collection are replayed as one Add; for example a collection holding two pages
            // produces one Add with both, which opens their documents and folders and selects both
            // rows.
            if (newValue != null && newValue.Count > 0)
            {
                IgnoreSelectionEvents = true; // Do not fire events if changing according to selection changes!
                SelectedItemsCollectionChangedImpl<T>(null,
                    new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Add, newValue));
                IgnoreSelectionEvents = false;
            }
        }

        /// <summary>
        /// Pushes a change in a bound selection collection into BatchTree2; only Add, Remove and
        /// Reset are handled, and other actions leave the tree selection as it is.
        /// </summary>
        private void SelectedItemsCollectionChangedImpl<T>(object sender, NotifyCollectionChangedEventArgs e)
            where T : IBatchTreeItem

        {
            if (e.Action == NotifyCollectionChangedAction.Add)
            {
                // Ancestors are expanded first because a page or document under a collapsed node
                // has no row in Nodes yet and could not be selected.
                ExpandSelectedItems(e.NewItems.OfType<T>());
                var newItems = e.NewItems.OfType<IBatchTreeItem>();
                BatchTree2.AddSelectedItems(newItems);
            }

            else if (e.Action == NotifyCollectionChangedAction.Remove)
            {
                BatchTree2.RemoveSelectedItems(e.OldItems.OfType<IBatchTreeItem>());
            }
            else if (e.Action == NotifyCollectionChangedAction.Reset)
            {
                BatchTree2.ResetSelectedItems<T>();
            }
        }

        /// <summary>
        /// For each item without a row, collects the chain above it, nearest first, and expands it
        /// in reverse so the outermost opens first and inserts the rows that hold the next node.
        /// Example: page P in document D in folder F2 under F1 gives [D, F2, F1], expanded as F1,
        /// F2, D.
        /// </summary>
        private void ExpandSelectedItems<T>(IEnumerable<T> newSelectedItems) where T : IBatchTreeItem
        {
            var itemsCurrentlyInTree =
                new HashSet<IBatchTreeItem>(Nodes.Cast<BatchTreeNode>().Select(node => node.BatchTreeItem));
            var notInTree = newSelectedItems.Where(item => !itemsCurrentlyInTree.Contains(item)).ToList();

            foreach (var foundItem in notInTree)
            {
                var items = new List<IBatchTreeItem>();
                // Pages without an owner document get nothing expanded; folder items match neither
                // branch, so a hidden folder is not opened either.
                if (foundItem is IPageInfo {OwnerDocument: { }} info)
                {
                    items.Add(info.OwnerDocument);
                    GetParentFolders(info.OwnerDocument.ParentFolderInfo, items);
                }

                if (foundItem is IDocument document)
                {
                    GetParentFolders(document.ParentFolderInfo, items);
                }
                // The node is reached through each item's Tag; items whose Tag is not a
                // BatchTreeNode are skipped by OfType.
                foreach (var o in Enumerable.Reverse(items).Select(expand => expand.Tag).OfType<BatchTreeNode>())
                {
                    o.IsExpanded = true;
                }
            }
        }

        /// <summary>
        /// Appends the folder and every ancestor, nearest first, until ParentFolder is null; a null
        /// start adds nothing.
        /// </summary>
        private static void GetParentFolders(FolderInfo parentFolder, ICollection<IBatchTreeItem> itemsToExpand)
        {
            while (parentFolder != null)
            {
                itemsToExpand.Add(parentFolder);
                parentFolder = parentFolder.ParentFolder;
            }
        }

        /// <summary>
        /// Applies one model list change to the rows under the changed item's parent: the parent is
        /// made visible if needed, then the child row is removed, re-added or inserted, and both
        /// rows are refreshed.
        /// </summary>
        private void HandleListChanges(ExtendedListChangedEventArgs exArgs, IBatchTreeItem curObj,
            IBatchTreeItem parentObject)
        {
            var parentNode = Nodes.Cast<BatchTreeNode>().FirstOrDefault(curNode =>
                curNode.BatchTreeItem == parentObject);
            if (parentNode == null)
            {
                if (parentObject is FolderInfo fInfo)
                {
                    var itemsToExpand = new List<IBatchTreeItem>();
                    // Starts from the parent's own parent, so the ancestors open and the parent
                    // row becomes visible without being expanded itself.
                    GetParentFolders(fInfo.ParentFolder, itemsToExpand);
                    foreach (var o in Enumerable.Reverse(itemsToExpand).Select(expand => expand.Tag).OfType<BatchTreeNode>())
                    {
                        o.IsExpanded = true;
                    }
                }

                parentNode = Nodes.Cast<BatchTreeNode>().FirstOrDefault(curNode => curNode.BatchTreeItem == parentObject);
                // A parent that is still not in Nodes has no visible row, so the change is not
                // applied here.
                if (parentNode == null)
                    return;
            }

            var curNode = Nodes.Cast<BatchTreeNode>().FirstOrDefault(curNode => curNode.BatchTreeItem == curObj);
            // A move is a removal plus a re-add, and AddBatchTreeNode places the node by its new
            // index in GetChildNodes.
            if (exArgs.ListChangedType == ListChangedType.ItemMoved)
            {
                RemoveBatchTreeNode(curObj, curNode, parentNode);
                AddBatchTreeNode(curObj, parentNode);
            }

            if (exArgs.ListChangedType == ListChangedType.ItemAdded)
            {
                // The parent is expanded before adding; AddBatchTreeNode checks both Children and
                // Nodes for the item, so a row already created by that expansion is not inserted
                // twice.
                parentNode.IsExpanded = true;
                AddBatchTreeNode(curObj, parentNode);
            }

            if (exArgs.ListChangedType == ListChangedType.ItemDeleted)
            {
                RemoveBatchTreeNode(curObj, curNode, parentNode);
            }

            parentNode.UpdateItem();
            curNode?.UpdateItem();
        }

        /// <summary>
        /// Removes the item's row, with its descendant rows when expanded, and also drops it from
        /// the parent's cached Children so a later expansion does not bring it back; curNode is
        /// null when the item had no visible row, and the cache is still cleaned.
        /// </summary>
        private void RemoveBatchTreeNode(IBatchTreeItem curObj, BatchTreeNode? curNode, BatchTreeNode parentNode)
        {
            if (curNode != null)
            {
                if (curNode.IsExpanded)
                    Nodes.RemoveRange(curNode, curNode.AllVisibleChildren.Count());
                Nodes.Remove(curNode);
            }

            var cachedNode = parentNode.Children.Cast<BatchTreeNode>().FirstOrDefault(c => c.BatchTreeItem == curObj);
            if (cachedNode != null)
            {
                parentNode.Children.Remove(cachedNode);
            }
        }

        /// <summary>
        /// Keeps the parent's cached Children in the order of GetChildNodes by inserting at the
        /// item's index in that list. Example: model children [A, B, C] with Children [A, C];
        /// adding B finds i = 1 and gives [A, B, C]. An item not in the model list creates no node.
        /// </summary>
        private void AddBatchTreeNode(IBatchTreeItem curObj, BatchTreeNode parentNode)
        {
            BatchTreeNode curNode = null;
            var allItems = parentNode.BatchTreeItem.GetChildNodes().ToList();
            var isExistingSubNode =
                parentNode.Children.Cast<BatchTreeNode>().Any(c => c.BatchTreeItem == curObj);
            if (!isExistingSubNode)
            {
                for (var i = 0; i < allItems.Count; i++)
                {
                    if (allItems[i] != curObj) continue;
                    curNode = new BatchTreeNode {BatchTreeItem = curObj};
                    parentNode.Children.Insert(i, curNode);
                    break;
                }
            }

            // Under a collapsed parent only the cached children are placed; rows come on expand.
            if (!parentNode.IsExpanded) return;

            isExistingSubNode =
                Nodes.Cast<BatchTreeNode>().FirstOrDefault(curNode => curNode.BatchTreeItem == curObj) != null;
            if (!isExistingSubNode)
            {
                // Collection nodes uses zero based numbering internally 
                var firstInsertIndex = Nodes.IndexOf(parentNode);
                // Row index is the parent's index plus the node's position among the parent's
                // visible descendants plus one, which skips rows of open sub-trees before it.
                // Example: parent at index 4 and the node second among visible descendants
                // (IndexOf 1) gives index 6.
                var nodeIndex = firstInsertIndex + parentNode.AllVisibleChildren.IndexOf(curNode) + 1;
                Nodes.Insert(nodeIndex, curNode);
            }

            // Restores the expansion state of the new node and of its visible descendants, so a
            // moved folder reopens as before.
            ExpandNodes(curNode);
        }

        /// <summary>
        /// Walks the node and its visible descendants recursively, setting each one's IsExpanded
        /// from _expandedItems.
        /// </summary>
        private void ExpandNodes(BatchTreeNode? node)
        {
            if (node != null)
            {
                // An item absent from _expandedItems, including one never opened since the subset
                // was set, ends up collapsed.
                node.IsExpanded = _expandedItems.Contains(node.BatchTreeItem);
                var childrens = node.AllVisibleChildren;
                foreach (BatchTreeNode child in childrens)
                {
                    child.IsExpanded = _expandedItems.Contains(child.BatchTreeItem);
                    ExpandNodes(child);
                }
            }
        }

        /// <summary>
        /// Only ExtendedListChangedEventArgs carry the changed Item; other list change arguments
        /// are ignored. Pages are applied under their owner document, documents and folders under
        /// their parent folder.
        /// </summary>
        private void OnListChanged(object sender, ListChangedEventArgs e)
        {
            if (e is ExtendedListChangedEventArgs args)
            {
                var added = args.ListChangedType == ListChangedType.ItemAdded;
                var deleted = args.ListChangedType == ListChangedType.ItemDeleted;
                if (args.Item is IPageInfo info)
                {
                    HandleListChanges(args, info, info.OwnerDocument);
                }

                if (args.Item is IDocument document)
                {
                    HandleListChanges(args, document, document.ParentFolderInfo);
                    // Added documents and folders get their own lists hooked so changes inside
                    // them are also tracked, and deleted ones are unhooked.
                    if (deleted)
                    {
                        UnsubscribeDocumentChangedEvents(document);
                    }
                    else if (added)
                    {
                        SubscribeDocumentChangedEvents(document);
                    }
                }

                if (args.Item is FolderInfo folderInfo)
                {
                    HandleListChanges(args, folderInfo, folderInfo.ParentFolder);
                    if (deleted)
                    {
                        UnsubscribeFolderChangedEvents(folderInfo);
                    }
                    else if (added)
                    {
                        SubscribeFolderChangedEvents(folderInfo);
                    }
                }
            }
        }

        /// <summary>
        /// Clears rows and handlers, forgets expansion, and builds a root row only for a default
        /// subset; any other subset, or null, leaves the tree empty.
        /// </summary>
        private static void OnActiveDocumentSubSetChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            var wnd = (BatchViewerControl) d;
            var newDocumentSubSet = e.NewValue as IDocumentSubSet;
            if (wnd.Nodes.Count > 0)
            {
                wnd.ClearListChangedHandler();
                wnd.Nodes.Clear();
            }

            wnd._expandedItems.Clear();
            if (newDocumentSubSet != null && newDocumentSubSet.IsDefaultSubSet)
            {
                var node = new BatchTreeNode {BatchTreeItem = newDocumentSubSet.RootFolder};
                wnd.Nodes.Add(node);
                wnd.SubscribeFolderChangedEvents(newDocumentSubSet.RootFolder);
                node.IsExpanded = true;
                // Blocks until the dispatcher has processed pending work at Render priority or
                // higher, so the new root and its children are laid out before this returns.
                wnd.Dispatcher.Invoke(() => { }, DispatcherPriority.Render);
            }
        }

        public void ScrollActiveDocumentIntoView()
        {
        }

        /// <summary>
        /// Model items whose nodes are open, kept by item rather than by node so expansion survives
        /// rows being rebuilt; cleared on every subset change.
        /// </summary>
        private readonly HashSet<IBatchTreeItem> _expandedItems = new HashSet<IBatchTreeItem>();

        /// <summary>
        /// NodeExpand is a static event for all tree nodes, so the Nodes check limits the handler
        /// to this control's visible rows.
        /// </summary>
        private void OnNodeExpand(object sender, EventArgs eventArgs)
        {
            var node = sender as BatchTreeNode;
            if (node != null && Nodes.Contains(node))
            {
                var childrens = node.AllVisibleChildren;
                // Children are built from the model only on the first expansion; later expansions
                // reuse the cached Children, which AddBatchTreeNode and RemoveBatchTreeNode keep
                // current.
                if (!childrens.Any())
                {
                    var allItems = node.BatchTreeItem.GetChildNodes();
                    foreach (var curChildNode in allItems.Select(curItem => new BatchTreeNode {BatchTreeItem = curItem})
                    )
                    {
                        node.Children.Add(curChildNode);
                    }

                    childrens = node.Children;
                }

                // Inserts the child rows right after the node and records it as open.
                Nodes.InsertRange(node, childrens);
                _expandedItems.Add(node.BatchTreeItem);
                BatchTree2.TryToShowLastChild(node);
            }
        }

        /// <summary>
        /// Removing rows can drop selected rows from the tree's selection, so selection events are
        /// suppressed during removal and the collections are synced once afterwards.
        /// </summary>
        private void OnNodeCollapse(object sender, EventArgs eventArgs)
        {
            var node = sender as BatchTreeNode;
            if (node != null && Nodes.Contains(node))
            {
                IgnoreSelectionEvents = true;
                Nodes.RemoveRange(node, node.AllVisibleChildren.Count());
                _expandedItems.Remove(node.BatchTreeItem);
                IgnoreSelectionEvents = false;
                // With a null argument GetPageToSelect falls back to the last entry of
                // SelectedPages.
                BatchTreeSelectedItemsChanged(null, null);
            }
        }

        public BatchViewerControl()
        {
            // Nodes must exist before InitializeComponent runs, in case the XAML binds to it.
            Nodes = new CustomObservableCollection<TreeNode>();
            InitializeComponent();
            BatchTree2.ItemsSource = Nodes;
            // Subscribes to static events shared by every tree node; OnNodeExpand and
            // OnNodeCollapse ignore nodes not in this control's Nodes.
            TreeNode.NodeExpand += OnNodeExpand;
            TreeNode.NodeCollapse += OnNodeCollapse;
            TreeNode.NodeHasChildren += OnNodeHasChildren;

            // Double-clicking an already selected document or page row runs the document set's
            // ShowDocumentCommand; folder rows and unselected rows do nothing.
            MouseDoubleClick += (o, e) =>
            {
                var pos = e.GetPosition(BatchTree2);
                var treeListItem = BatchTree2.GetTreeListItemFromPoint(pos);
                if (treeListItem != null)
                {
                    if (treeListItem.DataContext is BatchTreeNode cur)
                    {
                        if (BatchTree2.SelectedItems.Contains(cur))
                        {
                            if (DataContext is IDocumentSubSetViewModel viewModel &&
                                !(cur.BatchTreeItem is FolderInfo))
                            {
                                var documentSubSetViewModel = DataContext as DocumentSubSetViewModel;
                                documentSubSetViewModel.ParentDocumentSetVm.DocSetManagement
                                    .ShowDocumentCommand.Execute(null);
                            }
                        }
                    }
                }
            };
        }

        /// <summary>
        /// Detaches OnListChanged from every recorded binding list and empties the record, leaving
        /// no handler from the previous subset.
        /// </summary>
        private void ClearListChangedHandler()
        {
            foreach (var curBindingList in _subscribedList)
            {
                curBindingList.ListChanged -= OnListChanged;
            }

            _subscribedList.Clear();
        }

        private void SubscribeDocumentChangedEvents(IDocument document)
        {
            // The Contains check stops a second subscription, which would deliver each page change
            // twice.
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

        /// <summary>
        /// Every binding list currently hooked to OnListChanged, so all can be detached when the
        /// subset changes; lookups are linear.
        /// </summary>
        private IList<IBindingList> _subscribedList = new List<IBindingList>();

        /// <summary>
        /// Hooks the whole subtree under the folder at once; null lists and lists already hooked
        /// are skipped.
        /// </summary>
        private void SubscribeFolderChangedEvents(FolderInfo folderInfo)
        {
            IList<IBindingList> bindingListCollection = new List<IBindingList>();
            GetBindingListCollection(folderInfo, bindingListCollection);
            foreach (var curBindingList in bindingListCollection.Where(curBindingList => curBindingList != null))
            {
                if (!_subscribedList.Contains(curBindingList))
                {
                    curBindingList.ListChanged += OnListChanged;
                    _subscribedList.Add(curBindingList);
                }
            }
        }

        /// <summary>
        /// Unhooks the whole subtree of a deleted folder, matching what
        /// SubscribeFolderChangedEvents hooked.
        /// </summary>
        private void UnsubscribeFolderChangedEvents(FolderInfo folderInfo)
        {
            IList<IBindingList> bindingListCollection = new List<IBindingList>();
            GetBindingListCollection(folderInfo, bindingListCollection);
            foreach (var curBindingList in bindingListCollection.Where(curBindingList => curBindingList != null))
            {
                curBindingList.ListChanged -= OnListChanged;
                _subscribedList.Remove(curBindingList);
            }
        }

        /// <summary>
        /// Depth-first: the folder's SubFolders list, its Documents list, each document's Pages,
        /// then each subfolder. Example: a root with one document and one empty subfolder yields
        /// root.SubFolders, root.Documents, doc.Pages, sub.SubFolders, sub.Documents.
        /// </summary>
        private static void GetBindingListCollection(FolderInfo folderInfo, IList<IBindingList> bindingListCollection)
        {
            if (folderInfo != null)
            {
                bindingListCollection.Add(folderInfo.SubFolders);
                bindingListCollection.Add(folderInfo.Documents);
                foreach (var document in folderInfo.Documents)
                {
                    bindingListCollection.Add(document.Pages);
                }

                foreach (var subfolder in folderInfo.SubFolders)
                {
                    GetBindingListCollection(subfolder, bindingListCollection);
                }
            }
        }

        private void OnNodeHasChildren(object sender, NodeHasChildrenEventArgs eventArgs)
        {
            var node = sender as BatchTreeNode;
            if (node != null)
            {
                // Answers from the model so an expander can show before any child nodes are built.
                eventArgs.HasChildren = node.BatchTreeItem.GetChildNodes().Any();
            }
        }

        /// <summary>
        /// Makes the bound collection match the tree's selected items of type T and returns true
        /// when it changed it; a null collection or an equal set returns false. Example: tree
        /// selects {P1, P3}, collection holds [P1, P2]; P3 is added, P2 removed, and true is
        /// returned.
        /// </summary>
        private bool CheckForChangedSelectedItems<T>(ObservableCollection<T> collection) where T : class, IBatchTreeItem
        {
            if (collection == null)
                return false;
            var selectedItems =
                new HashSet<T>(BatchTree2.SelectedNodes.Cast<BatchTreeNode>()
                    .Where(treeNode => treeNode.BatchTreeItem is T).Select(treeNode => treeNode.BatchTreeItem as T));
            if (selectedItems.SetEquals(collection))
                return false;

            var toAdd = new HashSet<T>(selectedItems.Where(item => !collection.Contains(item)));
            var toRemove = new HashSet<T>(collection.Where(item => !selectedItems.Contains(item)));
            if (toAdd.Count <= 0 && toRemove.Count <= 0)
                return false;

            // The collection's own handler is detached while editing so these changes are not
            // pushed back into the tree.
            collection.CollectionChanged -= SelectedItemsCollectionChangedImpl<T>;
            foreach (var item in toAdd)
            {
                collection.Add(item);
            }
            foreach (var item in toRemove)
            {
                collection.Remove(item);
            }

            collection.CollectionChanged += SelectedItemsCollectionChangedImpl<T>;

            return true;
        }

        /// <summary>
        /// Prefers the first newly selected row if it is a page; otherwise takes the first entry of
        /// SelectedPages when nothing was removed, else the last. Example: added rows [folder],
        /// none removed, SelectedPages [P1, P2] gives P1.
        /// </summary>
        private IPageInfo GetPageToSelect(SelectionChangedEventArgs e)
        {
            IPageInfo result = null;
            if (e?.AddedItems.Count > 0)
            {
                var node = e.AddedItems[0] as BatchTreeNode;
                if (node != null)
                {
                    result = node.BatchTreeItem as IPageInfo;
                }
            }

            if (result == null && SelectedPages is {Count: > 0})
            {
                result = e is {RemovedItems: {Count: 0}}
                    ? SelectedPages[0]
                    : SelectedPages.Last();
            }

            return result;
        }

        /// <summary>
        /// All three collections are synced before any active item is chosen, and none of these
        /// calls is skipped when an earlier one reports a change.
        /// </summary>
        private void BatchTreeSelectedItemsChanged(object sender, SelectionChangedEventArgs e)
        {
            if (IgnoreSelectionEvents) return;
            var documentsChanged = CheckForChangedSelectedItems(SelectedDocuments);
            var pagesChanged = CheckForChangedSelectedItems(SelectedPages);
            var foldersChanged = CheckForChangedSelectedItems(SelectedFolders);

            var pageToSelect = GetPageToSelect(e);
            // A selected page inside the current ActiveDocument only moves ActivePage; otherwise
            // each changed type updates its own active item.
            if (SelectedPages != null && SelectedPages.Count > 0 && ActiveDocument != null &&
                ActiveDocument.Pages.Contains(pageToSelect))
            {
                SetActivePage(pageToSelect);
            }
            else
            {
                if (documentsChanged)
                {
                    // A changed document selection sets ActiveDocument only while no pages are
                    // selected, so a page selection keeps its owner document active.
                    if (SelectedPages is {Count: 0})
                    {
                        ActiveDocument = SelectedDocuments.Count > 0 ? SelectedDocuments[0] : null;
                    }
                }

                if (pagesChanged)
                {
                    if (SelectedPages is {Count: > 0})
                    {
                        SetActivePage(pageToSelect);
                    }
                }

                if (foldersChanged)
                {
                    ActiveFolder = SelectedFolders.Count > 0 ? SelectedFolders[0] : null;
                }
            }

            // When exactly one document is selected, its metadata is refreshed from its XDocument
            // after every selection sync.
            if (SelectedDocuments is {Count: 1} && ActiveDocument != null)
            {
                ActiveDocument.UpdateMetaData(ActiveDocument.XDocument);
            }
        }

        /// <summary>
        /// Switches ActiveDocument to the page's owner before setting ActivePage, so the active
        /// page belongs to the active document; a null page leaves the document and clears
        /// ActivePage.
        /// </summary>
        private void SetActivePage(IPageInfo pageToSelect)
        {
            if (pageToSelect != null && ActiveDocument != pageToSelect.OwnerDocument)
            {
                ActiveDocument = pageToSelect.OwnerDocument;
            }

            ActivePage = pageToSelect;
        }

        /// <summary>
        /// Selected listboxItems have to be reselected when its clicked again after drag location from Document Locator
        /// But Unselected listboxItems shall remain unselected
        /// 
        /// On PreviewMouseLeftButtonDown return if item is not selected!
        /// 
        /// ListboxItem is sender.
        /// Add reference:
        ///     xmlns:local="clr-namespace:Galtarix.ProjectBuilder.DocumentSetUI"
        /// </summary>
        private void OnTreeListItem_PreviewMouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Only a press on an already selected row goes on.
            if (!(sender is TreeListItem listboxItem) ||
                !listboxItem.IsSelected) return;

            var mainView = ServiceLocator.GetService<IMainView>();
            ViewerViewModel viewerViewModel = ((ProjectBuilderViewModel) (mainView.GetDataContext())).ViewerViewModel;
            // The refresh is sent only while the viewer is in locator mode.
            if (!viewerViewModel.IsInLocatorMode) return;

            var docSetService = ServiceLocator.GetService<IDocSetService>();
            Messenger.Default.Send(
                new DocumentRefreshMessage(docSetService.ActiveDocument, -1, -1, null, false));
        }
    }
}
