// Stand-in for Infragistics.Win.Misc.GroupBoxBorderStyle: the border styles of a group box.

namespace Infragistics.Win.Misc
{
    public enum GroupBoxBorderStyle
    {
        Default,
        None,
        Rectangular3D,
        RectangularSolid,
        RectangularInset,
        HeaderLine,
        HeaderDoubleSolid,
        RoundedSoft
    }
}
