// Stand-in for Infragistics.Win.UltraWinTree.NodeLayoutLabelPosition: where column labels are drawn.

namespace Infragistics.Win.UltraWinTree
{
    public enum NodeLayoutLabelPosition
    {
        Default, None, Left, Top, Right, Bottom, LabelOnly
    }
}
