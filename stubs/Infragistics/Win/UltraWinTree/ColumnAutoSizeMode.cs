// Stand-in for Infragistics.Win.UltraWinTree.ColumnAutoSizeMode: which nodes a column's width follows.

namespace Infragistics.Win.UltraWinTree
{
    public enum ColumnAutoSizeMode
    {
        None, VisibleNodes, AllNodes, AllNodesWithDescendants
    }
}
