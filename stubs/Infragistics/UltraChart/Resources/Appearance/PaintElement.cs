// Stand-in for Infragistics.UltraChart.Resources.Appearance.PaintElement: how an area of the chart is filled.

using System.Drawing;
using Infragistics.UltraChart.Shared.Styles;

namespace Infragistics.UltraChart.Resources.Appearance
{
    public class PaintElement
    {
        public PaintElementType ElementType { get; set; } = PaintElementType.SolidFill;
        public Color Fill { get; set; }
    }
}
