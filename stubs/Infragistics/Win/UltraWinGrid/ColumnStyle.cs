// Stand-in for Infragistics.Win.UltraWinGrid.ColumnStyle: the editor of a column's cells; DropDownList picks a value from the cell's value list.

namespace Infragistics.Win.UltraWinGrid
{
    public enum ColumnStyle
    {
        Default,
        DropDownList,
        DropDown
    }
}
