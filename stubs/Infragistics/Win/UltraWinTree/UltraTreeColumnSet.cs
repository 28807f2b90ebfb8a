// Stand-in for Infragistics.Win.UltraWinTree.UltraTreeColumnSet: the columns of a tree; only the
// appearance of its column headers is kept.

namespace Infragistics.Win.UltraWinTree
{
    public class UltraTreeColumnSet
    {
        public Appearance ColumnHeaderAppearance { get; set; } = new Appearance();
    }
}
