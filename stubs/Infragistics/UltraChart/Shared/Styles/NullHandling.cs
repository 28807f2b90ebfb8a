// Stand-in for Infragistics.UltraChart.Shared.Styles.NullHandling: how a line chart treats empty values.

namespace Infragistics.UltraChart.Shared.Styles
{
    public enum NullHandling
    {
        Zero,
        DontPlot,
        InterpolateSimple
    }
}
