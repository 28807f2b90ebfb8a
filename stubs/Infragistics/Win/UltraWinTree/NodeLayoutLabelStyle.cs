// Stand-in for Infragistics.Win.UltraWinTree.NodeLayoutLabelStyle: how column labels are drawn.

namespace Infragistics.Win.UltraWinTree
{
    public enum NodeLayoutLabelStyle
    {
        Default, Normal, Separate
    }
}
