// Stand-in for Infragistics.Win.UltraWinTabControl.ViewStyle: how a tab control draws its tabs.

namespace Infragistics.Win.UltraWinTabControl
{
    public enum ViewStyle
    {
        Default,
        Standard,
        Office2003,
        Office2007,
        VisualStudio2005,
        Office
    }
}
