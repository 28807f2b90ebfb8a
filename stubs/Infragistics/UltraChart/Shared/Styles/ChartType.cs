// Stand-in for Infragistics.UltraChart.Shared.Styles.ChartType: the kind of chart drawn.

namespace Infragistics.UltraChart.Shared.Styles
{
    public enum ChartType
    {
        ColumnChart,
        BarChart,
        AreaChart,
        LineChart,
        PieChart
    }
}
