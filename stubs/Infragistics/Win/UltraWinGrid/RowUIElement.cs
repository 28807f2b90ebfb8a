// Stand-in for Infragistics.Win.UltraWinGrid.RowUIElement: the drawn part of a grid row; its context is the row.
using System.Drawing;

namespace Infragistics.Win.UltraWinGrid
{
    public class RowUIElement : UIElement
    {
        public RowUIElement(UIElement parent, Rectangle rect) : base(parent, rect)
        {
        }
    }
}
