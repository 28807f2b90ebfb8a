// Stand-in for Infragistics.Win.UltraWinTree.UltraTreeNode: a node of a tree, with a cell for each column
// of the tree's column set.
namespace Infragistics.Win.UltraWinTree
{
    public class UltraTreeNode
    {
        private readonly UltraTree tree;

        internal UltraTreeNode(UltraTree tree)
        {
            this.tree = tree;
            Cells = new UltraTreeNodeCellsCollection(this);
        }

        internal UltraTree Tree
        {
            get { return tree; }
        }

        public UltraTreeNodeCellsCollection Cells { get; }

        public Override Override { get; } = new Override();

        /// <summary>The node's position among the tree's nodes; -1 once it is taken out.</summary>
        public int Index
        {
            get { return tree.Nodes.IndexOf(this); }
        }

        public bool Selected
        {
            get { return tree.SelectedNodes.Contains(this); }
            set { tree.Select(this, value); }
        }
    }
}
