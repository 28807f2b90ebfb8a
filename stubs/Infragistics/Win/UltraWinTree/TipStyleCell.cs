// Stand-in for Infragistics.Win.UltraWinTree.TipStyleCell: whether a cell shows a tip for its text.

namespace Infragistics.Win.UltraWinTree
{
    public enum TipStyleCell
    {
        Default, Show, Hide
    }
}
