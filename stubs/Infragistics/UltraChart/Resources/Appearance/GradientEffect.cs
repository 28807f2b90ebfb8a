// Stand-in for Infragistics.UltraChart.Resources.Appearance.GradientEffect: a gradient effect applied to the chart (kept, not drawn).

using System.Drawing;
using Infragistics.UltraChart.Shared.Styles;

namespace Infragistics.UltraChart.Resources.Appearance
{
    public class GradientEffect
    {
        public bool Enabled { get; set; } = true;
    }
}
