// Stand-in for Infragistics.UltraChart.Resources.Appearance.EffectsAppearance: the effects applied to the chart.

using System.Drawing;
using Infragistics.UltraChart.Shared.Styles;

namespace Infragistics.UltraChart.Resources.Appearance
{
    public class EffectsAppearance
    {
        public System.Collections.Generic.List<object> Effects { get; } = new System.Collections.Generic.List<object>();
    }
}
