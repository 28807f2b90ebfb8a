// Stand-in for Infragistics.Win.UltraWinTree.AllowCellEdit: values of a cell or column may be edited (Full) or not.

namespace Infragistics.Win.UltraWinTree
{
    public enum AllowCellEdit
    {
        Default, Disabled, ReadOnly, ActivateOnly, Full
    }
}
