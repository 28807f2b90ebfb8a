// Stand-in for Infragistics.Win.UltraWinTree.Override: settings of a tree or a node; on a tree, ColumnSet is
// the column set that its nodes show.

namespace Infragistics.Win.UltraWinTree
{
    public class Override
    {
        private UltraTreeColumnSet columnSet;

        internal UltraTree Tree { get; set; }

        public UltraTreeColumnSet ColumnSet
        {
            get { return columnSet; }
            set
            {
                columnSet = value;
                Tree?.Show();
            }
        }

        public CellClickAction CellClickAction { get; set; }

        public DefaultableBoolean HotTracking { get; set; }

        public Appearance SelectedNodeAppearance { get; set; } = new Appearance();

        public int NodeSpacingBefore { get; set; }

        public int NodeSpacingAfter { get; set; }

        public NodeStyle NodeStyle { get; set; }

        /// <summary>Kept as set.</summary>
        public DefaultableBoolean Multiline { get; set; }

        public int MaxLabelWidth { get; set; }
    }
}
