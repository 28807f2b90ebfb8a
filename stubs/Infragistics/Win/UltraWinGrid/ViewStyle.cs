// Stand-in for Infragistics.Win.UltraWinGrid.ViewStyle: whether the grid shows one band or a hierarchy of bands.

namespace Infragistics.Win.UltraWinGrid
{
    public enum ViewStyle
    {
        Default,
        SingleBand
    }
}
