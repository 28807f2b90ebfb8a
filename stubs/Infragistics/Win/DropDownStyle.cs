// Stand-in for Infragistics.Win.DropDownStyle: whether a drop-down editor also takes typed text (DropDown) or only list items (DropDownList).

namespace Infragistics.Win
{
    public enum DropDownStyle
    {
        Default,
        DropDown,
        DropDownList
    }
}
