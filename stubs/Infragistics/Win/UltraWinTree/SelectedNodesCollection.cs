// Stand-in for Infragistics.Win.UltraWinTree.SelectedNodesCollection: the selected nodes of a tree.
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinTree
{
    public class SelectedNodesCollection
    {
        private readonly List<UltraTreeNode> nodes = new List<UltraTreeNode>();

        public int Count
        {
            get { return nodes.Count; }
        }

        public UltraTreeNode this[int index]
        {
            get { return nodes[index]; }
        }

        internal bool Contains(UltraTreeNode node) => nodes.Contains(node);

        internal void Add(UltraTreeNode node) => nodes.Add(node);

        internal void Remove(UltraTreeNode node) => nodes.Remove(node);

        internal void Clear() => nodes.Clear();

        internal UltraTreeNode[] ToArray() => nodes.ToArray();
    }
}
