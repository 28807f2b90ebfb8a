// Stand-in for Infragistics.UltraChart.Shared.Styles.SymbolIconSize: the size of a line's data point symbols.

namespace Infragistics.UltraChart.Shared.Styles
{
    public enum SymbolIconSize
    {
        Auto,
        Small,
        Medium,
        Large
    }
}
