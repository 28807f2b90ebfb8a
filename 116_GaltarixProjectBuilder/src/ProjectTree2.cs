/*
 * Displays a project hierarchy as a flat list of ProjectTreeNode rows that serves as the
 * TreeList's ItemsSource, where InsertChildren and RemoveChildren add or drop a row's visible
 * descendants. Rows wrap INode objects and are matched to them by reference. Selections arrive as
 * INode objects, and their ancestors are expanded from the top down so that rows exist before the
 * selection is passed to the base control and focused.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using Galtarix.Shared.WPF.TreeList;
using Galtarix.ProjectBuilder.Core;
using Galtarix.ProjectBuilder.Core.ProjectTree;
using Galtarix.ProjectBuilder.Panes.ProjectTree;
using System.Windows.Input;
using Galtarix.ProjectBuilder.Core.ProjectTree.Extensions;

namespace Galtarix.ProjectBuilder
{
    public class ProjectTree2 : TreeList
    {
        private readonly CustomObservableCollection<ProjectTreeNode> _nodes;

        internal bool ShowLastChild { get; set; }

        public ProjectTree2()
        {
            // Owner is set on the type, so the most recently constructed tree becomes the owner
            // for all rows.
            ProjectTreeNode.Owner = this;
            _nodes = new CustomObservableCollection<ProjectTreeNode>();
            ItemsSource = _nodes;
        }

        internal CustomObservableCollection<ProjectTreeNode> Nodes
        {
            get { return _nodes; }
        }

        internal ProjectTreeNode Root
        {
            get
            {
                // An empty list yields null; otherwise the first row is taken as the root.
                if (_nodes.Count <= 0)
                {
                    return null;
                }
                return _nodes[0];
            }
        }

        public void Clear()
        {
            _nodes.Clear();
            ProjectTreeNode.Reset();
        }

        public ProjectTreeNode FindTreeNode(INode node)
        {
            // This is a linear scan by reference identity, and it returns null when the node has
            // no row in the list.
            return _nodes.FirstOrDefault(treeNode => ReferenceEquals(treeNode.Node, node));
        }

        public void InsertChildren(ProjectTreeNode treeNode)
        {
            IList<TreeNode> childrenList = treeNode.AllVisibleChildren;
            // With no visible children there is nothing to insert and no attempt to show the last
            // child.
            if (childrenList.Count <= 0) return;
            _nodes.InsertRange(treeNode, childrenList.Cast<ProjectTreeNode>());

            if (ShowLastChild)
            {
                TryToShowLastChild(treeNode);
            }
        }

        public void RemoveChildren(ProjectTreeNode treeNode)
        {
            var childrenList = treeNode.AllVisibleChildren;
            if (childrenList.Count > 0)
            {
                _nodes.RemoveRange(treeNode, childrenList.Count);
            }
        }

        public void ExpandDefaultItems()
        {
            // This is switched off so that the expansions below do not each call
            // TryToShowLastChild, and it is restored at the end.
            ShowLastChild = false;
            foreach (ProjectTreeNode treeNode in _nodes)
            {
                var node = treeNode.Node;
                if (node is Project || node is IProjectClass || node is IDocumentClass || node is IFolder)
                {
                    if (!treeNode.IsExpanded)
                    {
                        treeNode.IsExpanded = true;
                        // The scan restarts from the first row after each expansion instead of
                        // continuing over a list the expansion may have changed, and it ends once
                        // no matching row is left collapsed.
                        ExpandDefaultItems();
                        break;
                    }
                }
                else
                {
                    treeNode.IsExpanded = false;
                }
            }
            ShowLastChild = true;
        }

        protected override void SetSelectedNodes(IEnumerable selectedNodes)
        {
            // Rows are unwrapped to their underlying nodes, and any item that is not a
            // ProjectTreeNode throws on the cast.
            var nodes = selectedNodes.Cast<object>().Select(item => ((ProjectTreeNode)item).Node).ToList();
            base.SetSelectedNodes(nodes);
        }

        protected override bool SetSelectedItems(IEnumerable selectedNodes)
        {
            var nodes = selectedNodes as object[] ?? selectedNodes.Cast<object>().ToArray();

            foreach (INode node in nodes)
            {
                // expand all parent nodes (first highest parent, then lower, etc.)
                var path = new Stack<INode>();
                INode parent = node.Parent;
                while (parent != null)
                {
                    path.Push(parent);
                    parent = parent.Parent;
                }

                // Popping yields the outermost ancestor first: for C under B under A, the stack
                // gives A and then B, so each parent's row exists before its child is looked up.
                while (path.Count > 0)
                {
                    parent = path.Pop();

                    ProjectTreeNode treeNode = FindTreeNode(parent);
                    if (treeNode != null)
                    {
                        var isHeader = (parent is IClass && parent == node.GetParentClass()) ||
                                       (parent is IFolder && parent == node.GetParentFolder());

                        // A shrunk class or folder header is collapsed, invalidated and switched
                        // to Expand, so the expansion that follows rebuilds its rows under the new
                        // filter.
                        if (isHeader && parent.Filter == FilterType.Shrink)
                        {
                            treeNode.IsExpanded = false;
                            treeNode.Invalidate();
                            parent.Filter = FilterType.Expand;
                        }

                        treeNode.IsExpanded = true;
                    }
                }
            }

            // Nodes without a row are dropped silently, and the cast to Node throws for INode
            // objects that are not Node.
            var treeNodes = nodes.Cast<Node>().Select(FindTreeNode).Where(treeNode => treeNode != null).ToList();
            var result = base.SetSelectedItems(treeNodes);

            if (result && treeNodes.Count > 0)
            {
                // Focus goes to the first selected row only if its container has been generated.
                var item = ItemContainerGenerator.ContainerFromItem(treeNodes[0]) as TreeListItem;
                if (item != null)
                {
                    Keyboard.Focus(item);
                }
            }
            return result;
        }
    }
}
