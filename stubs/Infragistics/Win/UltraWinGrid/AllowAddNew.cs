// Stand-in for Infragistics.Win.UltraWinGrid.AllowAddNew: whether a grid offers a row to add; kept as set.

namespace Infragistics.Win.UltraWinGrid
{
    public enum AllowAddNew
    {
        Default,
        No,
        Yes,
        TemplateOnBottom,
        TemplateOnTop,
        FixedAddRowOnTop,
        FixedAddRowOnBottom
    }
}
