// Stand-in for Infragistics.Win.UltraWinTree.TreeNodesCollection: the nodes of a tree, in order.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinTree
{
    public class TreeNodesCollection : IEnumerable<UltraTreeNode>
    {
        private readonly List<UltraTreeNode> nodes = new List<UltraTreeNode>();
        private readonly UltraTree tree;

        internal TreeNodesCollection(UltraTree tree)
        {
            this.tree = tree;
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
            tree.Show();
            return node;
        }

        public void Clear()
        {
            nodes.Clear();
            tree.SelectedNodes.Clear();
            tree.Show();
        }

        internal void Remove(UltraTreeNode node)
        {
            nodes.Remove(node);
            tree.Show();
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
