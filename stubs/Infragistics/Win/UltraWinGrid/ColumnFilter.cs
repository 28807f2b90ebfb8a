// Stand-in for Infragistics.Win.UltraWinGrid.ColumnFilter: the conditions that a column's cells must meet for their
// rows to show.
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
    public class ColumnFilter
    {
        public List<FilterCondition> FilterConditions { get; } = new List<FilterCondition>();
    }
}
