// Stand-in for Infragistics.Win.UltraWinGrid.GroupByBox: the area above a grid where columns are dropped to group its
// rows; the grid does not group, so it is kept as set and never shown.

namespace Infragistics.Win.UltraWinGrid
{
    public class GroupByBox
    {
        public bool Hidden { get; set; }

        public string Prompt { get; set; }
    }
}
