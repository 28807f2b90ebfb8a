// Stand-in for Infragistics.Win.UltraWinGrid.RowSelectorHeaderUIElement: the drawn part over the row selectors.
using System.Drawing;

namespace Infragistics.Win.UltraWinGrid
{
    public class RowSelectorHeaderUIElement : UIElement
    {
        public RowSelectorHeaderUIElement(UIElement parent, Rectangle rect) : base(parent, rect)
        {
        }
    }
}
