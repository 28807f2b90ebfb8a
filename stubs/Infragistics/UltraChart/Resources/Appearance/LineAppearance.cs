// Stand-in for Infragistics.UltraChart.Resources.Appearance.LineAppearance: the look of one line of a line chart, found by its key.

using System.Drawing;
using Infragistics.UltraChart.Shared.Styles;

namespace Infragistics.UltraChart.Resources.Appearance
{
    public class LineAppearance
    {
        public string Key { get; set; }
        public int Thickness { get; set; } = 1;
        public IconAppearance IconAppearance { get; } = new IconAppearance();
        public LineStyleAppearance LineStyle { get; } = new LineStyleAppearance();
    }
}
