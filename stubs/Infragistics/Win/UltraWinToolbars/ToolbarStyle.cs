// Stand-in for Infragistics.Win.UltraWinToolbars.ToolbarStyle: the look of the toolbars; all draw as plain ToolStrips.

namespace Infragistics.Win.UltraWinToolbars
{
    public enum ToolbarStyle
    {
        Default,
        Office2000,
        OfficeXP,
        VisualStudio2005,
        Office2003,
        Office2007
    }
}
