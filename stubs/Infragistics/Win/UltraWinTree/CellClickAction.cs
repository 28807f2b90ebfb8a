// Stand-in for Infragistics.Win.UltraWinTree.CellClickAction: what a click on a cell does.

namespace Infragistics.Win.UltraWinTree
{
    public enum CellClickAction
    {
        Default, ActivateCell, EditCell, SelectNode
    }
}
