// Stand-in for Infragistics.Win.UltraWinExplorerBar.NavigationOverflowQuickCustomizeButtonUIElement: the quick
// customize button of a navigation pane's overflow area (this stand-in's bar makes none).
using System.Drawing;

namespace Infragistics.Win.UltraWinExplorerBar
{
    public class NavigationOverflowQuickCustomizeButtonUIElement : UIElement
    {
        public NavigationOverflowQuickCustomizeButtonUIElement(UIElement parent, Rectangle rect) : base(parent, rect)
        {
        }
    }
}
