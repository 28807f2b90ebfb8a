// Stand-in for Infragistics.Win.Alpha: how opaque the themed parts of an element are drawn.

namespace Infragistics.Win
{
    public enum Alpha
    {
        Default,
        Opaque,
        Transparent,
        UseAlphaLevel
    }
}
