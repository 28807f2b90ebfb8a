// Stand-in for Infragistics.Win.UltraWinTree.UltraTreeColumnSettings: the tree's default column set and how
// columns and their headers are drawn; kept as set.

namespace Infragistics.Win.UltraWinTree
{
    public class UltraTreeColumnSettings
    {
        public UltraTreeColumnSet RootColumnSet { get; set; }

        public Appearance ActiveCellAppearance { get; set; } = new Appearance();

        public Appearance CellAppearance { get; set; } = new Appearance();

        public Appearance ColumnHeaderAppearance { get; set; } = new Appearance();

        public UIElementBorderStyle BorderStyleColumnHeader { get; set; }

        public HeaderStyle HeaderStyle { get; set; }

        public NodeLayoutLabelPosition LabelPosition { get; set; }

        public NodeLayoutLabelStyle LabelStyle { get; set; }

        public DefaultableBoolean ShowSortIndicators { get; set; }

        public TipStyleCell TipStyleCell { get; set; }
    }
}
