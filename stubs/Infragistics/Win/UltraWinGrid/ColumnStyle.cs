// Stand-in for Infragistics.Win.UltraWinGrid.ColumnStyle: the editor of a column's cells; DropDownList picks a value from the cell's value list; EditButton
// shows a button whose click raises the grid's ClickCellButton; Edit, Date and DateTime take typed text.

namespace Infragistics.Win.UltraWinGrid
{
    public enum ColumnStyle
    {
        Default,
        DropDownList,
        Edit,
        EditButton,
        Date,
        DateTime,
        DropDown,
        DropDownValidate,
        Button,
        CheckBox
    }
}
