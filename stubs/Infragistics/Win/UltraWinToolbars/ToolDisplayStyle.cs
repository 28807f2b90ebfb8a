// Stand-in for Infragistics.Win.UltraWinToolbars.ToolDisplayStyle: whether a tool shows its image, its
// caption or both.

namespace Infragistics.Win.UltraWinToolbars
{
    public enum ToolDisplayStyle
    {
        Default,
        ImageOnlyOnToolbars,
        ImageAndText,
        TextOnlyAlways
    }
}
