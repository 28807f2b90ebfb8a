// Stand-in for Infragistics.UltraChart.Shared.Styles.AxisRangeType: whether an axis takes its range from the data or from RangeMin/RangeMax.

namespace Infragistics.UltraChart.Shared.Styles
{
    public enum AxisRangeType
    {
        Automatic,
        Custom
    }
}
