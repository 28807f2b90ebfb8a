// Stand-in for Infragistics.Win.UltraWinGrid.AllowColSwapping: whether the user may swap columns.

namespace Infragistics.Win.UltraWinGrid
{
    public enum AllowColSwapping
    {
        Default,
        NotAllowed,
        WithinBand
    }
}
