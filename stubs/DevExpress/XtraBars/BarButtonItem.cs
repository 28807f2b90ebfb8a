// Stand-in for DevExpress.XtraBars.BarButtonItem: a button command; with ButtonStyle DropDown its
// drop-down control (a popup menu) opens from the arrow beside it.

namespace DevExpress.XtraBars
{
    public class BarButtonItem : BarItem
    {
        public BarButtonStyle ButtonStyle { get; set; }

        public PopupMenu DropDownControl { get; set; }
    }
}
