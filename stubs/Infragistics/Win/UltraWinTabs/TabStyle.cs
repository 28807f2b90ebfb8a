// Stand-in for Infragistics.Win.UltraWinTabs.TabStyle: the drawn style of tabs.

namespace Infragistics.Win.UltraWinTabs
{
    public enum TabStyle
    {
        Default,
        Flat,
        PropertyPage,
        Excel,
        VisualStudio,
        VisualStudio2005,
        Office2003,
        Office2007Ribbon,
        StateButtons,
        Wizard
    }
}
