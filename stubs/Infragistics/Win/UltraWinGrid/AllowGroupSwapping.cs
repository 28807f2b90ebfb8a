// Stand-in for Infragistics.Win.UltraWinGrid.AllowGroupSwapping: whether the user may swap column groups.

namespace Infragistics.Win.UltraWinGrid
{
    public enum AllowGroupSwapping
    {
        Default,
        NotAllowed
    }
}
