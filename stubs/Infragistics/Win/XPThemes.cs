// Stand-in for Infragistics.Win.XPThemes: draws parts in the look of the themed Windows controls.
// Only the toolbar theme is used.

namespace Infragistics.Win
{
    public static class XPThemes
    {
        public static ToolBarTheme ToolBar { get; } = new ToolBarTheme();
    }
}
