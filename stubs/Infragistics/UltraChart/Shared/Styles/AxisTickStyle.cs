// Stand-in for Infragistics.UltraChart.Shared.Styles.AxisTickStyle: how an axis spaces its tick marks.

namespace Infragistics.UltraChart.Shared.Styles
{
    public enum AxisTickStyle
    {
        Percentage,
        DataInterval,
        Smart
    }
}
