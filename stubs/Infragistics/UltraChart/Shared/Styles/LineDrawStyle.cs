// Stand-in for Infragistics.UltraChart.Shared.Styles.LineDrawStyle: the dash style of a line.

namespace Infragistics.UltraChart.Shared.Styles
{
    public enum LineDrawStyle
    {
        Solid,
        Dash,
        Dot,
        DashDot,
        DashDotDot,
        DotFine
    }
}
