// Stand-in for Infragistics.Win.UltraWinGrid.AllowColSizing: whether columns of a grid may be sized; kept as set.

namespace Infragistics.Win.UltraWinGrid
{
    public enum AllowColSizing
    {
        Default,
        None,
        Free,
        Synchronized
    }
}
