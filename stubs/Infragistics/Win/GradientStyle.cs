// Stand-in for Infragistics.Win.GradientStyle: how an appearance blends BackColor into BackColor2.

namespace Infragistics.Win
{
    public enum GradientStyle
    {
        Default,
        None,
        Vertical,
        Horizontal,
        VerticalBump
    }
}
