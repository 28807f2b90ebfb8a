// Stand-in for Infragistics.Win.UltraWinGrid.AllowGroupMoving: whether the user may move column groups.

namespace Infragistics.Win.UltraWinGrid
{
    public enum AllowGroupMoving
    {
        Default,
        NotAllowed
    }
}
