// Stand-in for Infragistics.Win.EmbeddableEditorBase: the editor of a grid column's cells; Value is the value of the
// column's cell in the active row.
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
                return row == null ? DBNull.Value : row.Cells[column.Index].Value;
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
