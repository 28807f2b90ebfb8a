// Stand-in for Infragistics.Win.UltraWinGrid.AllowColMoving: whether the user may drag columns to other places.

namespace Infragistics.Win.UltraWinGrid
{
    public enum AllowColMoving
    {
        Default,
        NotAllowed,
        WithinBand
    }
}
