using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.ComponentModel;

namespace Galtarix.Shared.WPF.TreeList
{
    /// <summary>
    /// A row of a TreeList: a node with children that are shown below it, indented, while it is
    /// expanded. Expanding and collapsing is reported through the static NodeExpand and
    /// NodeCollapse events, so that the owner of the list inserts or removes the rows.
    /// </summary>
    public class TreeNode : INotifyPropertyChanged
    {
        protected ObservableCollection<TreeNode> _children;

        protected bool _isExpanded;

        public static event EventHandler NodeExpand;

        public static event EventHandler NodeCollapse;

        public static event EventHandler<NodeHasChildrenEventArgs> NodeHasChildren;

        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>The node above this one in the list; an owner that shows the nodes otherwise than their items nest sets it.</summary>
        public TreeNode Parent { get; set; }

        /// <summary>The node's place among the children of its parent.</summary>
        public int Index { get; set; }

        /// <summary>The item that the node shows; a node of its own kind tells which.</summary>
        public virtual object Data => null;

        public virtual ObservableCollection<TreeNode> Children
        {
            get
            {
                if (_children == null)
                {
                    _children = new ObservableCollection<TreeNode>();
                    _children.CollectionChanged += OnChildrenChanged;
                }

                return _children;
            }
        }

        /// <summary>The depth of the node: 0 for a root node.</summary>
        public int Level => Parent == null ? 0 : Parent.Level + 1;

        /// <summary>True where the node has children, made or not (NodeHasChildren tells).</summary>
        public virtual bool HasChildren
        {
            get
            {
                var args = new NodeHasChildrenEventArgs { HasChildren = Children.Count > 0 };
                NodeHasChildren?.Invoke(this, args);
                return args.HasChildren;
            }
        }

        public bool IsExpanded
        {
            get => _isExpanded;
            set
            {
                if (_isExpanded == value)
                {
                    return;
                }

                _isExpanded = value;
                OnPropertyChanged(nameof(IsExpanded));
                if (value)
                {
                    OnNodeExpand();
                }
                else
                {
                    OnNodeCollapse();
                }
            }
        }

        /// <summary>True where the node is shown: a root node, or a node whose parents are all expanded.</summary>
        public virtual bool IsVisible => Parent == null || (Parent.IsExpanded && Parent.IsVisible);

        /// <summary>Called when the node is expanded: tells NodeExpand, so that the owner of the list inserts its rows.</summary>
        protected virtual void OnNodeExpand()
        {
            NodeExpand?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>Called when the node is collapsed: tells NodeCollapse, so that the owner of the list removes its rows.</summary>
        protected virtual void OnNodeCollapse()
        {
            NodeCollapse?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>
        /// The rows below this node: its children, each followed by its own visible rows where it
        /// is expanded.
        /// </summary>
        public IList<TreeNode> AllVisibleChildren
        {
            get
            {
                var visible = new List<TreeNode>();
                foreach (var child in Children)
                {
                    visible.Add(child);
                    if (child.IsExpanded)
                    {
                        visible.AddRange(child.AllVisibleChildren);
                    }
                }

                return visible;
            }
        }

        /// <summary>Shows the node's item again (its text and whether it has children).</summary>
        public void UpdateItem()
        {
            OnPropertyChanged(string.Empty);
        }

        protected void OnPropertyChanged(string propertyName)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }

        private void OnChildrenChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                foreach (TreeNode child in e.NewItems)
                {
                    child.Parent = this;
                }
            }

            OnPropertyChanged(nameof(HasChildren));
        }
    }
}
