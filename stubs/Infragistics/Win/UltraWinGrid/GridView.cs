// Part of the Infragistics stand-in (no counterpart in the library): the DataGridView that shows an
// UltraGrid. It tells the grid when Escape is about to drop an edit, so that BeforeExitEditMode is
// raised first.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    internal sealed class GridView : DataGridView
    {
        private readonly UltraGrid grid;

        internal GridView(UltraGrid grid)
        {
            this.grid = grid;
        }

        protected override bool ProcessDialogKey(Keys keyData)
        {
            if ((keyData & Keys.KeyCode) == Keys.Escape && IsCurrentCellInEditMode && grid.RaiseBeforeExitEditMode(true))
            {
                return true;
            }

            return base.ProcessDialogKey(keyData);
        }
    }
}
