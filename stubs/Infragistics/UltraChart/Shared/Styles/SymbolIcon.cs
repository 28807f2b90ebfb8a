// Stand-in for Infragistics.UltraChart.Shared.Styles.SymbolIcon: the symbol drawn at a line's data points.

namespace Infragistics.UltraChart.Shared.Styles
{
    public enum SymbolIcon
    {
        None,
        Circle,
        Diamond,
        Square,
        Triangle,
        Random
    }
}
