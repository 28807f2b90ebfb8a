// Stand-in for Infragistics.Win.UltraWinGrid.ColumnFiltersCollection: the filter of each column of a band, by the
// column's key (made on first use).
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Win.UltraWinGrid
{
    public class ColumnFiltersCollection
    {
        private readonly Dictionary<string, ColumnFilter> filters = new Dictionary<string, ColumnFilter>();

        public ColumnFilter this[string key]
        {
            get
            {
                ColumnFilter filter;
                if (!filters.TryGetValue(key, out filter))
                {
                    filters[key] = filter = new ColumnFilter();
                }

                return filter;
            }
        }

        /// <summary>Whether a row meets the conditions of every column's filter.</summary>
        internal bool Pass(UltraGridRow row)
        {
            return filters.All(filter => filter.Value.FilterConditions.All(condition => condition.Matches(row.Cells[filter.Key].Value)));
        }
    }
}
