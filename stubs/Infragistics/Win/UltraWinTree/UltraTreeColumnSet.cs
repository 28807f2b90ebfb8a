// Stand-in for Infragistics.Win.UltraWinTree.UltraTreeColumnSet: the columns of a tree and the appearance of
// their headers and cells.

namespace Infragistics.Win.UltraWinTree
{
    public class UltraTreeColumnSet
    {
        public UltraTreeColumnSet()
        {
            Columns = new UltraTreeNodeColumnsCollection(this);
        }

        public UltraTreeNodeColumnsCollection Columns { get; }

        public Appearance ColumnHeaderAppearance { get; set; } = new Appearance();

        public Appearance ActiveCellAppearance { get; set; } = new Appearance();

        public Appearance CellAppearance { get; set; } = new Appearance();

        public UIElementBorderStyle BorderStyleColumnHeader { get; set; }
    }
}
