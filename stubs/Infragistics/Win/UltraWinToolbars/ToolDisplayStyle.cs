// Stand-in for Infragistics.Win.UltraWinToolbars.ToolDisplayStyle: whether a tool shows its image, its text or both.

namespace Infragistics.Win.UltraWinToolbars
{
    public enum ToolDisplayStyle
    {
        Default,
        DefaultForToolType,
        ImageOnlyOnToolbars,
        ImageAndText,
        TextOnlyAlways,
        TextOnlyInMenus
    }
}
