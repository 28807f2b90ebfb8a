// Stand-in for Infragistics.Win.UltraWinGrid.EmptyRowSettings: whether and how a grid fills the room below its last
// row with empty rows; kept as set.

namespace Infragistics.Win.UltraWinGrid
{
    public class EmptyRowSettings
    {
        public bool ShowEmptyRows { get; set; }

        public EmptyRowStyle Style { get; set; }
    }
}
