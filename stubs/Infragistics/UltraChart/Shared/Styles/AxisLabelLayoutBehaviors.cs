// Stand-in for Infragistics.UltraChart.Shared.Styles.AxisLabelLayoutBehaviors: how an axis lays out its labels.

namespace Infragistics.UltraChart.Shared.Styles
{
    public enum AxisLabelLayoutBehaviors
    {
        None,
        Auto,
        UseCollection
    }
}
