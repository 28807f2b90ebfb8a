// Stand-in for Infragistics.Win.UltraWinToolbars.StateButtonMenuDisplayStyle: how a state button tool shows its
// pressed state in a menu.

namespace Infragistics.Win.UltraWinToolbars
{
    public enum StateButtonMenuDisplayStyle
    {
        Default,
        DisplayCheckmark,
        DisplayToolImage,
        AlwaysShowText
    }
}
