// Stand-in for Infragistics.UltraChart.Shared.Styles.TextOrientation: the direction of an axis label's text.

namespace Infragistics.UltraChart.Shared.Styles
{
    public enum TextOrientation
    {
        Horizontal,
        VerticalLeftFacing,
        VerticalRightFacing,
        Custom
    }
}
