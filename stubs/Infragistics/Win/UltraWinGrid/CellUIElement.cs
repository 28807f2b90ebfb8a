// Stand-in for Infragistics.Win.UltraWinGrid.CellUIElement: the drawn part of a grid cell; its context is the cell.
using System.Drawing;

namespace Infragistics.Win.UltraWinGrid
{
    public class CellUIElement : UIElement
    {
        public CellUIElement(UIElement parent, Rectangle rect) : base(parent, rect)
        {
        }

        public UltraGridRow Row
        {
            get { return (UltraGridRow)GetContext(typeof(UltraGridRow)); }
        }

        public UltraGridCell Cell
        {
            get { return (UltraGridCell)GetContext(typeof(UltraGridCell)); }
        }
    }
}
