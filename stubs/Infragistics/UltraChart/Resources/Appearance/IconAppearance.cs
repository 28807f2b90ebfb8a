// Stand-in for Infragistics.UltraChart.Resources.Appearance.IconAppearance: the symbols drawn at the data points of a line.

using System.Drawing;
using Infragistics.UltraChart.Shared.Styles;

namespace Infragistics.UltraChart.Resources.Appearance
{
    public class IconAppearance
    {
        public SymbolIcon Icon { get; set; }
        public SymbolIconSize IconSize { get; set; }
        public PaintElement PE { get; set; } = new PaintElement();
    }
}
