// Stand-in for Infragistics.Win.EmbeddableEditorBase: the editor of a grid column's cells; Value is the value of the
// column's cell in the active row, or the editor's text read as the column's type while that cell is edited.
using System;

namespace Infragistics.Win
{
    public class EmbeddableEditorBase
    {
        private readonly UltraWinGrid.UltraGridColumn column;

        internal EmbeddableEditorBase(UltraWinGrid.UltraGridColumn column)
        {
            this.column = column;
        }

        public object Value
        {
            get
            {
                UltraWinGrid.UltraGrid grid = column.Band?.Layout?.Grid;
                UltraWinGrid.UltraGridRow row = grid?.ActiveRow;
                if (row == null) return DBNull.Value;
                // While the cell is edited, the value is what the editor holds, as the column reads it (none while it is
                // empty or holds a text that the column does not take).
                UltraWinGrid.UltraGridCell cell = row.Cells[column.Index];
                string edited = grid.EditorText(cell);
                object value;
                if (edited != null) return edited.Length > 0 && cell.TryRead(edited, out value) ? value : DBNull.Value;
                return cell.Value;
            }
        }

        /// <summary>The editor of a caption (explorer bar item); such editing is not offered, so it is never in edit mode.</summary>
        public bool IsInEditMode
        {
            get { return false; }
        }

        public void ExitEditMode(bool forceExit, bool applyChanges)
        {
        }
    }
}
