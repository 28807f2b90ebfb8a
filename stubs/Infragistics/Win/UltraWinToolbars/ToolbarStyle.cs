// Stand-in for Infragistics.Win.UltraWinToolbars.ToolbarStyle: the look of a toolbars manager's toolbars.

namespace Infragistics.Win.UltraWinToolbars
{
    public enum ToolbarStyle
    {
        Default,
        OfficeXP,
        Office2003
    }
}
