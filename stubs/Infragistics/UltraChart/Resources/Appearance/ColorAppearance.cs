// Stand-in for Infragistics.UltraChart.Resources.Appearance.ColorAppearance: how the chart colours its series.

using System.Drawing;
using Infragistics.UltraChart.Shared.Styles;

namespace Infragistics.UltraChart.Resources.Appearance
{
    public class ColorAppearance
    {
        public byte AlphaLevel { get; set; }
        public Color ColorBegin { get; set; }
        public Color ColorEnd { get; set; }
        public ColorModels ModelStyle { get; set; }
        public Color[] CustomPalette { get; set; }
    }
}
