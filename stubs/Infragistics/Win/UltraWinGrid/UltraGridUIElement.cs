// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridUIElement: the drawn element of a grid; the part at a point
// shows the row there, and its own part the cell there.
using System.Drawing;

namespace Infragistics.Win.UltraWinGrid
{
    public class UltraGridUIElement : UIElement
    {
        internal UltraGridUIElement(UltraGrid grid) : base(null, new Rectangle(Point.Empty, grid.Size))
        {
            HitTest = point =>
            {
                UltraGridRow row = grid.RowAt(point);
                if (row == null) return null;
                var rowElement = new UIElement(this, Rect) { Context = row };
                UltraGridCell cell = grid.CellAt(point);
                return cell == null ? rowElement : new UIElement(rowElement, Rect) { Context = cell };
            };
        }
    }
}
