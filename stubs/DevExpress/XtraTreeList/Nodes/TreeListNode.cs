// Stand-in for DevExpress.XtraTreeList.Nodes.TreeListNode: a node of a tree list in virtual mode: the
// data item it shows, the cell values read for it, its children and its state.
using DevExpress.XtraTreeList.Columns;

namespace DevExpress.XtraTreeList.Nodes
{
    public class TreeListNode
    {
        private readonly TreeList treeList;
        private bool expanded;

        internal TreeListNode(TreeList treeList, object data, TreeListNode parentNode)
        {
            this.treeList = treeList;
            Data = data;
            ParentNode = parentNode;
            Level = parentNode == null ? 0 : parentNode.Level + 1;
            Nodes = new TreeListNodes();
        }

        internal object Data { get; private set; }

        internal object[] Cells { get; set; }

        public TreeListNodes Nodes { get; private set; }

        public TreeListNode ParentNode { get; private set; }

        public int Level { get; private set; }

        public bool HasChildren
        {
            get { return Nodes.Count > 0; }
        }

        public bool Expanded
        {
            get { return expanded; }
            set
            {
                if (expanded != value)
                {
                    expanded = value;
                    treeList.NodeExpandedChanged(this);
                }
            }
        }

        internal void SetExpanded(bool value)
        {
            expanded = value;
        }

        public bool Selected { get; set; }

        public int StateImageIndex { get; set; }

        /// <summary>
        /// The cell value of a column, given as the column, its index or its field name.
        /// </summary>
        public object GetValue(object columnId)
        {
            int index = treeList.ColumnIndex(columnId);
            return Cells != null && index >= 0 && index < Cells.Length ? Cells[index] : null;
        }

        /// <summary>
        /// Hands a new cell value to the tree list's VirtualTreeSetCellValue and reads the cells
        /// again.
        /// </summary>
        public void SetValue(object columnId, object value)
        {
            treeList.SetCellValue(this, treeList.ColumnIndex(columnId), value);
        }

        public void ExpandAll()
        {
            treeList.BeginUpdate();
            SetExpandedAll(this);
            treeList.EndUpdate();
        }

        private static void SetExpandedAll(TreeListNode node)
        {
            node.expanded = true;
            foreach (TreeListNode child in node.Nodes)
            {
                SetExpandedAll(child);
            }
        }
    }
}
