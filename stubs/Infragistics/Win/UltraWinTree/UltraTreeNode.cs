// Stand-in for Infragistics.Win.UltraWinTree.UltraTreeNode: a node of a tree, with a cell for each column
// of the tree's column set; in a tree without columns, a node with its text, its child nodes and its path.
namespace Infragistics.Win.UltraWinTree
{
    public class UltraTreeNode
    {
        private UltraTree tree;
        private TreeNodesCollection nodes;
        private bool expanded;

        internal UltraTreeNode(UltraTree tree)
        {
            this.tree = tree;
            Cells = new UltraTreeNodeCellsCollection(this);
        }

        public UltraTreeNode()
            : this(null)
        {
        }

        public UltraTreeNode(string key, string text)
            : this(null)
        {
            Key = key;
            Text = text;
        }

        public string Key { get; set; }

        /// <summary>The images shown left of the text; kept.</summary>
        public System.Collections.Generic.List<object> LeftImages { get; } = new System.Collections.Generic.List<object>();

        /// <summary>The tree of the node: its own once it is added to the tree's nodes, else its parent's.</summary>
        internal UltraTree Tree
        {
            get { return tree ?? (Parent != null ? Parent.Tree : null); }
            set { tree = value; }
        }

        public string Text { get; set; } = string.Empty;

        public object Tag { get; set; }

        public UltraTreeNode Parent { get; internal set; }

        public UltraTreeNode RootNode
        {
            get { return Parent == null ? this : Parent.RootNode; }
        }

        /// <summary>The child nodes.</summary>
        public TreeNodesCollection Nodes
        {
            get { return nodes ?? (nodes = new TreeNodesCollection(this)); }
        }

        public bool Expanded
        {
            get { return expanded; }
            set { expanded = value; Tree?.Show(); }
        }

        /// <summary>The texts of the node and its ancestors from the root, joined by the tree's path separator.</summary>
        public string FullPath
        {
            get { return Parent == null ? Text : Parent.FullPath + (Tree != null ? Tree.PathSeparator : "\\") + Text; }
        }

        /// <summary>Expands the node's ancestors, so that the node shows.</summary>
        public void BringIntoView(bool scrollToTop)
        {
            for (UltraTreeNode node = Parent; node != null; node = node.Parent) node.expanded = true;
            Tree?.Show();
        }

        public UltraTreeNodeCellsCollection Cells { get; }

        public Override Override { get; } = new Override();

        /// <summary>The node's position among the tree's nodes; -1 once it is taken out.</summary>
        public int Index
        {
            get { return (Parent != null ? Parent.Nodes : Tree.Nodes).IndexOf(this); }
        }

        public bool Selected
        {
            get { return Tree != null && Tree.SelectedNodes.Contains(this); }
            set { Tree?.Select(this, value); }
        }
    }
}
