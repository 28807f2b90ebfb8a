// Stand-in for Infragistics.Win.UltraWinGrid.SelectedCellsCollection: the selected cells of a grid. The
// grid selects whole rows only, so it is empty.
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Win.UltraWinGrid
{
    public class SelectedCellsCollection : IEnumerable<UltraGridCell>
    {
        private readonly List<UltraGridCell> cells = new List<UltraGridCell>();

        public int Count
        {
            get { return cells.Count; }
        }

        public UltraGridCell this[int index]
        {
            get { return cells[index]; }
        }

        public IEnumerator<UltraGridCell> GetEnumerator()
        {
            return cells.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }
}
