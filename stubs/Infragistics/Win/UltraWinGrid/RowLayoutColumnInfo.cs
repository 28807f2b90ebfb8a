// Stand-in for Infragistics.Win.UltraWinGrid.RowLayoutColumnInfo: where a column stands in a band's row layout; kept as set.
namespace Infragistics.Win.UltraWinGrid
{
    public class RowLayoutColumnInfo
    {
        public int OriginX { get; set; }
        public int OriginY { get; set; }
        public int SpanX { get; set; }
        public int SpanY { get; set; }
        public System.Drawing.Size PreferredCellSize { get; set; }
        public System.Drawing.Size PreferredLabelSize { get; set; }
    }
}
