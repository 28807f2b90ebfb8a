// Stand-in for Infragistics.Win.UltraWinTabs.TabLayoutStyle: how tabs are laid out.
namespace Infragistics.Win.UltraWinTabs
{
    public enum TabLayoutStyle
    {
        Default,
        SingleRowAutoSize,
        MultiRowAutoSize,
        MultiRowSizeToFit
    }
}
