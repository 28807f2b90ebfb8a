// Stand-in for Infragistics.Win.UltraWinTabControl.NavigationStyle: how the keyboard moves between tabs; kept as set.

namespace Infragistics.Win.UltraWinTabControl
{
    public enum NavigationStyle
    {
        Default,
        NextTab,
        NextTabOrSelect,
        AutoSelect
    }
}
