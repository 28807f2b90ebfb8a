// Stand-in for Infragistics.Win.UltraWinGrid.GridKeyActionMappings: the key mappings of a grid. Tab moves to the next
// cell, as the DataGridView does by itself.
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    public class GridKeyActionMappings : IEnumerable<GridKeyActionMapping>
    {
        private readonly List<GridKeyActionMapping> mappings = new List<GridKeyActionMapping>
        {
            new GridKeyActionMapping(Keys.Tab, UltraGridAction.NextCellByTab, UltraGridState.None, UltraGridState.Cell, SpecialKeys.None, SpecialKeys.None)
        };

        public int Count => mappings.Count;

        public void Add(GridKeyActionMapping mapping) => mappings.Add(mapping);

        public IEnumerator<GridKeyActionMapping> GetEnumerator() => new List<GridKeyActionMapping>(mappings).GetEnumerator();

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }
}
