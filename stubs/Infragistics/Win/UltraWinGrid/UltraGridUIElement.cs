// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridUIElement: the drawn element of a grid; the part at a point
// shows the row there, and its own part the cell there.
using System.Drawing;

namespace Infragistics.Win.UltraWinGrid
{
    public class UltraGridUIElement : UIElement
    {
        private readonly UltraGrid grid;

        internal UltraGridUIElement(UltraGrid grid) : base(null, new Rectangle(Point.Empty, grid.Size))
        {
            this.grid = grid;
            HitTest = point =>
            {
                UltraGridRow row = grid.RowAt(point);
                if (row == null) return null;
                var rowElement = new RowUIElement(this, Rect) { Context = row };
                UltraGridCell cell = grid.CellAt(point);
                return cell == null ? (UIElement)rowElement : new CellUIElement(rowElement, Rect) { Context = cell };
            };
        }

        /// <summary>The part under the mouse pointer.</summary>
        public UIElement LastElementEntered
        {
            get { return ElementFromPoint(grid.PointToClient(System.Windows.Forms.Control.MousePosition)); }
        }
    }
}
