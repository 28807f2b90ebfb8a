// Stand-in for Infragistics.UltraChart.Resources.Appearance.AxisLabelAppearance: the item labels of an axis, with its series labels.

using System.Drawing;
using Infragistics.UltraChart.Shared.Styles;

namespace Infragistics.UltraChart.Resources.Appearance
{
    public class AxisLabelAppearance
    {
        public Font Font { get; set; }
        public Color FontColor { get; set; }
        public string ItemFormatString { get; set; }
        public StringAlignment HorizontalAlign { get; set; }
        public StringAlignment VerticalAlign { get; set; }
        public TextOrientation Orientation { get; set; }
        public bool Visible { get; set; } = true;
        public LabelLayoutAppearance Layout { get; } = new LabelLayoutAppearance();
        public AxisSeriesLabelAppearance SeriesLabels { get; } = new AxisSeriesLabelAppearance();
    }
}
