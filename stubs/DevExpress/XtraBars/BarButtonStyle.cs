// Stand-in for DevExpress.XtraBars.BarButtonStyle.

namespace DevExpress.XtraBars
{
    public enum BarButtonStyle
    {
        Default,
        DropDown,
        Check
    }
}
