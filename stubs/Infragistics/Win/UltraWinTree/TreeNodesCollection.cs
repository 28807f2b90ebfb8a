// Stand-in for Infragistics.Win.UltraWinTree.TreeNodesCollection: the nodes of a tree, in order.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinTree
{
    public class TreeNodesCollection : IEnumerable<UltraTreeNode>
    {
        private readonly List<UltraTreeNode> nodes = new List<UltraTreeNode>();
        private UltraTree tree;
        private readonly UltraTreeNode parent;

        internal TreeNodesCollection(UltraTree tree) : this(tree, null)
        {
        }

        /// <summary>The child nodes of a node (parent Nothing for the tree's own nodes).</summary>
        internal TreeNodesCollection(UltraTree tree, UltraTreeNode parent)
        {
            this.tree = tree;
            this.parent = parent;
        }

        internal void Join(UltraTree owner)
        {
            tree = owner;
            foreach (UltraTreeNode node in nodes) node.Join(owner);
        }

        /// <summary>Adds a node with a key and a text at the end and gives it.</summary>
        public UltraTreeNode Add(string key, string text)
        {
            var node = new UltraTreeNode(key, text);
            AddRange(new[] { node });
            return node;
        }

        public void AddRange(UltraTreeNode[] newNodes)
        {
            foreach (UltraTreeNode node in newNodes)
            {
                node.Join(tree);
                nodes.Add(node);
            }
            tree?.Show();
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
            var node = new UltraTreeNode(tree);
            nodes.Add(node);
            tree?.Show();
            return node;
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
