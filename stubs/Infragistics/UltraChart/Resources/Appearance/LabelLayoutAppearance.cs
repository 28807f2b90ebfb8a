// Stand-in for Infragistics.UltraChart.Resources.Appearance.LabelLayoutAppearance: how an axis lays out its labels.

using System.Drawing;
using Infragistics.UltraChart.Shared.Styles;

namespace Infragistics.UltraChart.Resources.Appearance
{
    public class LabelLayoutAppearance
    {
        public AxisLabelLayoutBehaviors Behavior { get; set; }
    }
}
