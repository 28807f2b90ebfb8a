// Stand-in for Infragistics.Win.UltraWinExplorerBar.NavigationOverflowButtonAreaUIElement: the drawn area of a
// navigation pane's overflow buttons (this stand-in's bar makes none).
using System.Drawing;

namespace Infragistics.Win.UltraWinExplorerBar
{
    public class NavigationOverflowButtonAreaUIElement : UIElement
    {
        public NavigationOverflowButtonAreaUIElement(UIElement parent, Rectangle rect) : base(parent, rect)
        {
        }
    }
}
