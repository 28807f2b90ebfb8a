// Stand-in for Infragistics.Win.UltraWinGrid.HeaderUIElement: the drawn part of a column header; its context is the header.
using System.Drawing;

namespace Infragistics.Win.UltraWinGrid
{
    public class HeaderUIElement : UIElement
    {
        public HeaderUIElement(UIElement parent, Rectangle rect) : base(parent, rect)
        {
        }

        public HeaderBase Header
        {
            get { return (HeaderBase)GetContext(typeof(HeaderBase)); }
        }
    }
}
