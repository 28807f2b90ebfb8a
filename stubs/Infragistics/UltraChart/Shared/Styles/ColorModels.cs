// Stand-in for Infragistics.UltraChart.Shared.Styles.ColorModels: how the chart picks its series colours.

namespace Infragistics.UltraChart.Shared.Styles
{
    public enum ColorModels
    {
        LinearRange,
        CustomLinear,
        CustomRandom,
        CustomSkin,
        CustomSkinSeriesColor
    }
}
