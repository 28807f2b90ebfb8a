// Stand-in for Infragistics.Win.UltraWinTree.UltraTreeNode: a node of a tree, with a cell for each column
// of the tree's column set.
namespace Infragistics.Win.UltraWinTree
{
    public class UltraTreeNode
    {
        private UltraTree tree;

        internal UltraTreeNode(UltraTree tree)
        {
            this.tree = tree;
            Cells = new UltraTreeNodeCellsCollection(this);
            Nodes = new TreeNodesCollection(tree, this);
        }

        /// <summary>A node not yet in a tree; it joins the tree of the collection it is added to.</summary>
        public UltraTreeNode() : this(null)
        {
        }

        /// <summary>A node with a key and a text, not yet in a tree.</summary>
        public UltraTreeNode(string key, string text) : this(null)
        {
            Key = key;
            Text = text;
        }

        public string Key { get; set; }

        /// <summary>The text that a tree without a column set shows for the node.</summary>
        public string Text { get; set; }

        /// <summary>The node's child nodes.</summary>
        public TreeNodesCollection Nodes { get; }

        /// <summary>The images shown left of the text; kept.</summary>
        public System.Collections.Generic.List<object> LeftImages { get; } = new System.Collections.Generic.List<object>();

        internal void Join(UltraTree owner)
        {
            tree = owner;
            Nodes.Join(owner);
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
            get { return tree == null ? -1 : tree.Nodes.IndexOf(this); }
        }

        public bool Selected
        {
            get { return tree.SelectedNodes.Contains(this); }
            set { tree.Select(this, value); }
        }
    }
}
