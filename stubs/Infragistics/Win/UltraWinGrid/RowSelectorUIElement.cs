// Stand-in for Infragistics.Win.UltraWinGrid.RowSelectorUIElement: the drawn part of a row selector.
using System.Drawing;

namespace Infragistics.Win.UltraWinGrid
{
    public class RowSelectorUIElement : UIElement
    {
        public RowSelectorUIElement(UIElement parent, Rectangle rect) : base(parent, rect)
        {
        }

        public UltraGridRow Row
        {
            get { return (UltraGridRow)GetContext(typeof(UltraGridRow)); }
        }
    }
}
