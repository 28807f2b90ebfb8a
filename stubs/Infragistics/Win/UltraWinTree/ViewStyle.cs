// Stand-in for Infragistics.Win.UltraWinTree.ViewStyle: how the tree shows its nodes.

namespace Infragistics.Win.UltraWinTree
{
    public enum ViewStyle
    {
        Default, Standard, OutlookExpress, FreeForm, Grid
    }
}
