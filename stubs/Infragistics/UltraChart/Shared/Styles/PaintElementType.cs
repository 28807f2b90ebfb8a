// Stand-in for Infragistics.UltraChart.Shared.Styles.PaintElementType: how a paint element fills its area.

namespace Infragistics.UltraChart.Shared.Styles
{
    public enum PaintElementType
    {
        None,
        SolidFill,
        Gradient,
        Hatch,
        Image
    }
}
