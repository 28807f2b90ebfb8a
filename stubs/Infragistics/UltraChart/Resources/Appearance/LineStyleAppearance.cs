// Stand-in for Infragistics.UltraChart.Resources.Appearance.LineStyleAppearance: the dash style of a chart line.

using System.Drawing;
using Infragistics.UltraChart.Shared.Styles;

namespace Infragistics.UltraChart.Resources.Appearance
{
    public class LineStyleAppearance
    {
        public LineDrawStyle DrawStyle { get; set; }
    }
}
