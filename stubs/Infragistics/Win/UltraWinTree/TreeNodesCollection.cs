// Stand-in for Infragistics.Win.UltraWinTree.TreeNodesCollection: the nodes of a tree, or the child nodes of a node,
// in order.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinTree
{
    public class TreeNodesCollection : IEnumerable<UltraTreeNode>
    {
        private readonly List<UltraTreeNode> nodes = new List<UltraTreeNode>();
        private readonly UltraTree ownerTree;
        private readonly UltraTreeNode parent;

        internal TreeNodesCollection(UltraTree tree)
        {
            ownerTree = tree;
        }

        internal TreeNodesCollection(UltraTreeNode parent)
        {
            this.parent = parent;
        }

        private UltraTree tree
        {
            get { return ownerTree ?? parent.Tree; }
        }

        public int Count
        {
            get { return nodes.Count; }
        }

        public UltraTreeNode this[int index]
        {
            get { return nodes[index]; }
        }

        /// <summary>Adds a node at the end and gives it.</summary>
        public UltraTreeNode Add()
        {
            var node = new UltraTreeNode(ownerTree) { Parent = parent };
            nodes.Add(node);
            tree?.Show();
            return node;
        }

        /// <summary>Adds a node made apart at the end.</summary>
        /// <summary>Adds a node with a key and a text at the end and gives it.</summary>
        public UltraTreeNode Add(string key, string text)
        {
            var node = new UltraTreeNode(key, text);
            Add(node);
            return node;
        }

        public void AddRange(UltraTreeNode[] newNodes)
        {
            foreach (var node in newNodes)
            {
                Add(node);
            }
        }

        public void Add(UltraTreeNode node)
        {
            node.Parent = parent;
            if (ownerTree != null) node.Tree = ownerTree;
            nodes.Add(node);
            tree?.Show();
        }

        public void Clear()
        {
            nodes.Clear();
            tree?.SelectedNodes.Clear();
            tree?.Show();
        }

        internal void Remove(UltraTreeNode node)
        {
            nodes.Remove(node);
            tree?.Show();
        }

        internal int IndexOf(UltraTreeNode node)
        {
            return nodes.IndexOf(node);
        }

        public IEnumerator<UltraTreeNode> GetEnumerator()
        {
            return nodes.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
