// Stand-in for Infragistics.UltraChart.Resources.Appearance.LineChartAppearance: the settings of a line chart: its lines, thickness and empty-value handling.

using System.Drawing;
using Infragistics.UltraChart.Shared.Styles;

namespace Infragistics.UltraChart.Resources.Appearance
{
    public class LineChartAppearance
    {
        public System.Collections.Generic.List<LineAppearance> LineAppearances { get; } = new System.Collections.Generic.List<LineAppearance>();
        public bool MidPointAnchors { get; set; }
        public NullHandling NullHandling { get; set; }
        public int Thickness { get; set; } = 1;
    }
}
