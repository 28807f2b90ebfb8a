// Stand-in for Infragistics.Win.UltraWinGrid.SortedColumnsCollection: the columns of a band that show a sort order.
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Win.UltraWinGrid
{
    public class SortedColumnsCollection
    {
        private readonly List<UltraGridColumn> columns;

        internal SortedColumnsCollection(UltraGridBand band)
        {
            columns = band.Columns.Where(c => c.SortIndicator == SortIndicator.Ascending || c.SortIndicator == SortIndicator.Descending).ToList();
        }

        public int Count
        {
            get { return columns.Count; }
        }

        public UltraGridColumn this[int index]
        {
            get { return columns[index]; }
        }

        /// <summary>The rows are not sorted by this grid, so there is nothing to sort again.</summary>
        public void RefreshSort(bool regroup)
        {
        }
    }
}
