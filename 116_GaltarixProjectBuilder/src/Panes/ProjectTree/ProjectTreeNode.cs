using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Collections.ObjectModel;
using System.Linq;
using Galtarix.Cascade.Extensions;
using Galtarix.ProjectBuilder.Core;
using Galtarix.ProjectBuilder.Core.ProjectTree;
using Galtarix.ProjectBuilder.Core.ProjectTree.Extensions;
using Galtarix.Shared.WPF.TreeList;

namespace Galtarix.ProjectBuilder.Panes.ProjectTree
{
	/// <summary>
	/// This class represents a node in the project tree.
	/// Each instance has a reference to one node in the logical tree.
	/// </summary>
	public class ProjectTreeNode : TreeNode
	{
		#region private fields

		/// <summary>
		/// These are static, so only one project tree exists at a time. Constructing any node with
		/// a null parent replaces the root.
		/// </summary>
		private static ProjectTree2 _owner;
		private static ProjectTreeNode _root;
		/// <summary>
		/// Removed tree nodes are parked here, keyed by their project node, so a node that is added
		/// again gets its old tree node back with its expansion state and built children. The
		/// dictionary is static, so it is shared by every node and emptied only by Reset.
		/// </summary>
		private static readonly Dictionary<INode, ProjectTreeNode> TrashCan = new Dictionary<INode, ProjectTreeNode>();
		private INode _node;

		// Virtual parents can occur for children of a class backed by a field group.
		// In order to identify children the parent class is the node parent whereas in reality the field group is the logical parent.
		// This collection represents the logical parent node.
		private ObservableCollection<TreeNode> _logicalChildren;

		#endregion

		#region construction

		public ProjectTreeNode(INode node, TreeNode parent)
		{
			if (node == null)
			{
				throw new ArgumentNullException("node");
			}

			Node = node;
			if (node is FieldGroup)
			{
				// This lambda keeps the tree node subscribed to ExpandAction for as long as the
				// project node lives.
				Node.ExpandAction += (b) => IsExpanded = b;
			}

			Parent = parent;

			if (parent == null)
			{
				_root = this;
			}

			if (_node is IClasses)
			{
				// this guarantees the root level nodes will always appear expanded
				// note that we need to use the setter to avoid triggering the collections changed event
				SetIsExpanded(true);
			}
		}

		#endregion

		#region properties

		public override object Data
		{
			get { return _node; }
		}

		internal static ProjectTree2 Owner
		{
			set { _owner = value; }
		}

		public INode Node
		{
			get { return _node; }
			private set
			{
				if (_node != null)
				{
					_node.SubNodes.CollectionChanged -= OnNodesCollectionChanged;
				}

				_node = value;

				if (_node != null)
				{
					_node.SubNodes.CollectionChanged += OnNodesCollectionChanged;
				}
			}
		}

		public override bool HasChildren
		{
			// Reading Children builds both child lists if they don't exist yet.
			get { return Children.Any(); }
		}

		public override ObservableCollection<TreeNode> Children
		{
			get
			{
				if (_children == null)
				{
					// build child nodes
					_children = new ObservableCollection<TreeNode>();
					foreach (var node in _node.SubNodes)
					{
						_children.Add(new ProjectTreeNode(node, this));
					}
				}

				// This list is rebuilt on the next access after Invalidate.
				if (_logicalChildren == null)
				{
					BuildLogicalChildren();
				}

				return _logicalChildren;
			}
		}

		internal IList<ProjectTreeNode> GetChildren()
		{
			var list = new List<ProjectTreeNode>();
			// Only children that were already built are returned. A node that was never expanded
			// yields an empty list, which ends the trash can recursion.
			if (_children != null)
			{
				list.AddRange(_children.Cast<ProjectTreeNode>());
			}
			return list;
		}

		#endregion

		#region methods

		public void Invalidate()
		{
			_logicalChildren = null;
		}

		internal void SetIsExpanded(bool value)
		{
			_isExpanded = value;
		}

		/// <summary>
		/// Reset the tree for a new project.
		/// </summary>
		public static void Reset()
		{
			if (_root != null)
			{
				// detach event handler
				_root.Node = null;
			}
			// After Reset, the next node created with a null parent becomes the new root.
			_root = null;
			TrashCan.Clear();
		}

		/// <summary>
		/// Flip the filter state of this node between 'grouped' and 'flat'.
		/// </summary>
		/// <param name="selectAfterToggling"></param>
		internal void ToggleFilter(bool selectAfterToggling = true)
		{
			// remember the current expansion state
			var isExpandedChanged = IsExpanded;

			// when filtering at a field group level we expand the associated class
			var classNode = NodeOperations.Find<IClasses>(_node, true);

			if (classNode != null)
			{
				var p = _owner.FindTreeNode(classNode);
				// For a field group, the flag is taken from the enclosing class's expansion rather
				// than from this node.
				isExpandedChanged = p != null && p.IsExpanded;
			}

			// refresh this node
			IsExpanded = false;
			Invalidate();

			// trigger node switch
			_node.Filter = (_node.Filter == FilterType.Group) ? FilterType.Flat : FilterType.Group;

			// expand node we were called on
			if (_node.Filter == FilterType.Group)
			{
				IsExpanded = true;
				if (isExpandedChanged && classNode != null)
				{
					_owner.FindTreeNode(classNode).IsExpanded = true;
				}
			}
			else
			{
				IsExpanded = isExpandedChanged;
			}

			// update selection
			if (selectAfterToggling)
			{
				_owner.SelectedNodes = new List<INode> { _node };
			}

			// notify property changed
			UpdateItem();
		}

		/// <summary>
		/// Returns true if the node is supposed to be visible.
		/// This does not necessarily mean it's realized, i.e. has been added to the logical tree.
		/// </summary>
		public override bool IsVisible
		{
			get
			{
				var parent = Parent as ProjectTreeNode;
				if (parent == null)
				{
					return true;
				}

				// The flat filter hides only children of a different kind: non-class children
				// under a class and non-folder children under a folder.
				if ((!(Node is IClass) && parent.Node is IClass)
					|| (!(Node is IFolder) && parent.Node is IFolder))
				{
					// when dealing with a class node, any class child node is not visible if filter is 'flat' 
					// when dealing with a folder node, any folder child node is not visible if filter is 'flat' 
					if (parent.Node.Filter == FilterType.Flat)
					{
						return false;
					}
				}

				return base.IsVisible;
			}
		}

		/// <summary>
		/// This is used to query/fill the children list when expanding the node.
		/// </summary>
		protected override void OnNodeExpand()
		{
			// Expanding a node inserts its logical children into the owner's list.
			_owner.InsertChildren(this);
		}

		/// <summary>
		/// This is used to discard the children list when collapsing the node.
		/// </summary>
		protected override void OnNodeCollapse()
		{
			_owner.RemoveChildren(this);
		}

		public override string ToString()
		{
			return Node == null ? base.ToString() : Node.ToString();
		}

		#endregion

		#region event handling

		private void OnNodesCollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
		{
			if (_children == null)
			{
				// node wasn't expanded yet
				// child collection gets updated when needed, see property accessor
				return;
			}

			// remember current selection
			var selectedNodes = _owner.SelectedNodes;

			if (e.Action == NotifyCollectionChangedAction.Add)
			{
				// not sure if there is a better way to resolve the 'position > count' exception when using 'Add'
				for (var i = e.NewItems.Count - 1; i >= 0; --i)
				{
					var node = e.NewItems[i] as Node;

					ProjectTreeNode treeNode;
					if (!RecycleFromTrashCan(node, out treeNode))
					{
						treeNode = new ProjectTreeNode(node, this);
					}

					_children.Insert(e.NewStartingIndex, treeNode);
				}
			}
			else if (e.Action == NotifyCollectionChangedAction.Remove)
			{
				for (var i = 0; i < e.OldItems.Count; ++i)
				{
					// The index stays at OldStartingIndex because each removal shifts the next
					// removed item into that slot.
					var treeNode = _children[e.OldStartingIndex] as ProjectTreeNode;
					if (_children.Remove(treeNode))
					{
						AddToTrashCan(treeNode);
					}
				}
			}
			else if (e.Action == NotifyCollectionChangedAction.Move)
			{
				_children.Move(e.OldStartingIndex, e.NewStartingIndex);
			}
			else if (e.Action == NotifyCollectionChangedAction.Reset)
			{
				foreach (var treeNode in _children.Cast<ProjectTreeNode>())
				{
					AddToTrashCan(treeNode);
				}
				_children.Clear();
			}
			else if (e.Action == NotifyCollectionChangedAction.Replace)
			{
				var oldNodes = e.OldItems.Cast<INode>().ToList();
				var newNodes = e.NewItems.Cast<INode>().ToList();

				for (var i = 0; i < oldNodes.Count; ++i)
				{
					// Replaced items always get a fresh tree node and are never taken from the
					// trash can.
					var position = GetChildrenPosition(_children.Cast<ProjectTreeNode>().ToList(), oldNodes[i]);
					_children[position] = new ProjectTreeNode(newNodes[i], this);
				}
			}

			// once we get notified we must make sure the logical childre list is invalidated
			var items = new List<ProjectTreeNode> { this };

			// in case we're a field group we must also update the parent class - it's not aware of any change otherwise
			if (Node is IClasses)
			{
				// A field group's parent class shows the group's children in flat mode, so the
				// class must be refreshed too.
				items.Add(Parent as ProjectTreeNode);
			}

			// A visible, expanded node has realized rows built from the old children. Collapsing
			// and re-expanding it rebuilds those rows, and ShowLastChild is off while this
			// happens.
			var mustRefreshParent = items.Last().IsVisible && items.Last().IsExpanded;

			if (mustRefreshParent)
			{
				_owner.ShowLastChild = false;
				items.Last().IsExpanded = false;
			}

			foreach (var projectTreeNode in items)
			{
				// gets automatically updated later on when accessed
				projectTreeNode.Invalidate();

				// refresh item in tree list, marking it 'dirty'
				projectTreeNode.UpdateItem();
			}

			if (mustRefreshParent)
			{
				// expand parent again
				items.Last().IsExpanded = true;
				_owner.ShowLastChild = true;
			}

			// restore selection
			_owner.SelectedNodes = selectedNodes;
		}

		private int GetChildrenPosition(IList<ProjectTreeNode> treeNodes, INode node)
		{
			for (var i = 0; i < _children.Count; ++i)
			{
				if (treeNodes[i].Node == node)
				{
					return i;
				}
			}
			// The node passed in must be a current child. Otherwise this throws.
			throw new ArgumentException();
		}

		#endregion

		#region helper methods

		private void BuildLogicalChildren()
		{
			var buildChildren = true;

			// build logical child nodes
			_logicalChildren = new ObservableCollection<TreeNode>();

			if (_node is IClass)
			{
				// class nodes of a flat tree have their field group children in their logical children
				if (_node.Filter == FilterType.Flat)
				{
					// In flat mode a class lists the children of its field groups directly, and
					// its other direct children are left out.
					foreach (var child in _children.Cast<ProjectTreeNode>().Where(treeNode => treeNode.Node is IClasses)
														.SelectMany(treeNode => treeNode.Children, (treeNode, childNode) => childNode))
					{
						_logicalChildren.Add(child);
					}

					buildChildren = false;
				}

			}
			else if ((_node is IFolder) && (_node.Filter == FilterType.Flat))
			{
				// add all folder nodes as logical children
				foreach (var childNode in _children.Cast<ProjectTreeNode>().Where(childNode => childNode.Node is IFolder))
				{
					_logicalChildren.Add(childNode);
				}

				// break here if we have built the direct children for a folder node
				buildChildren = false;
			}

			if (buildChildren)
			{
				// set default logical child list to actual node children
				foreach (var child in _children)
				{
					_logicalChildren.Add(child);
				}
			}

			// update logical parent of logical children
			var index = 0;
			foreach (var logicalChild in _logicalChildren)
			{
				logicalChild.Parent = this;
				logicalChild.Index = index++;

				var childNode = ((ProjectTreeNode)logicalChild).Node;

				if (childNode is IClasses)
				{
					foreach (var childNodeChild in logicalChild.Children)
					{
						// In flat mode the field group's children report the class as their
						// parent, because the group itself is not shown.
						childNodeChild.Parent = Node.Filter == FilterType.Flat ? (TreeNode)this : logicalChild;
					}
				}
			}

			UpdateItem();
		}

		private static void AddToTrashCan(ProjectTreeNode treeNode)
		{
			foreach (var childNode in treeNode.GetChildren())
			{
				// this will add all descendents to the trash can
				AddToTrashCan(childNode);
			}

			// store itself
			TrashCan[treeNode.Node] = treeNode;
			// Clearing Node detaches the collection handler, so a parked tree node no longer
			// reacts to changes in the project.
			treeNode.Node = null;
		}

		private static bool RecycleFromTrashCan(INode node, out ProjectTreeNode treeNode)
		{
			// Descendants are brought back only when this node itself was in the trash can. Their
			// Node setters reattach the handlers.
			if (!TrashCan.TryGetValue(node, out treeNode))
			{
				return false;
			}

			foreach (var childNode in node.SubNodes)
			{
				ProjectTreeNode t;

				// this will 'reinstate' all child nodes contained in the trash can (if any)
				RecycleFromTrashCan(childNode, out t);
			}

			TrashCan.Remove(node);

			treeNode.Node = node;
			return true;
		}

		#endregion
	}
}
