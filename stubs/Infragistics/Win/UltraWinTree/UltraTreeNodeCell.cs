// Stand-in for Infragistics.Win.UltraWinTree.UltraTreeNodeCell: the value of one column in one node, how it
// may be edited and how it is drawn.
namespace Infragistics.Win.UltraWinTree
{
    public class UltraTreeNodeCell
    {
        private object value;
        private AllowCellEdit allowEdit;

        internal UltraTreeNodeCell(UltraTreeNode node, UltraTreeNodeColumn column)
        {
            Node = node;
            Column = column;
        }

        public UltraTreeNode Node { get; }

        public UltraTreeNodeColumn Column { get; }

        public Appearance Appearance { get; } = new Appearance();

        public object Value
        {
            get { return value; }
            set { SetValue(value); }
        }

        /// <summary>Default takes the column's setting.</summary>
        public AllowCellEdit AllowEdit
        {
            get { return allowEdit; }
            set { allowEdit = value; Node.Tree.ShowCell(this); }
        }

        /// <summary>Makes this the tree's active cell.</summary>
        public void Activate()
        {
            Node.Tree.Activate(this);
        }

        internal void SetValue(object newValue)
        {
            value = newValue;
            Node.Tree.ShowCell(this);
        }
    }
}
