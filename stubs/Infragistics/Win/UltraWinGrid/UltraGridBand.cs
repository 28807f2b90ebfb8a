// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridBand: one level of a grid's data, with its columns.

namespace Infragistics.Win.UltraWinGrid
{
    public class UltraGridBand
    {
        /// <summary>parentIndex is the index of the parent band, -1 for the top band (the only one here).</summary>
        public UltraGridBand(string key, int parentIndex)
        {
            Key = key;
            Columns = new ColumnsCollection(this);
        }

        public string Key { get; }

        public ColumnsCollection Columns { get; }

        public string SummaryFooterCaption { get; set; }

        public bool ColHeadersVisible { get; set; } = true;

        /// <summary>Kept as set: the band's group headers and how its columns are laid out.</summary>
        public bool GroupHeadersVisible { get; set; }

        public RowLayoutStyle RowLayoutStyle { get; set; }

        public string AddButtonCaption { get; set; }

        public string AddButtonToolTipText { get; set; }

        public UltraGridLayout Layout { get; internal set; }

        /// <summary>The columns that show a sort order, in column order.</summary>
        public SortedColumnsCollection SortedColumns
        {
            get { return new SortedColumnsCollection(this); }
        }

        /// <summary>The band's filters: rows whose cells do not meet them are not shown.</summary>
        public ColumnFiltersCollection ColumnFilters { get; } = new ColumnFiltersCollection();

        /// <summary>The band's own settings; kept as set, the grid's override applies.</summary>
        public UltraGridOverride Override { get; } = new UltraGridOverride(null);

        /// <summary>Adds an item to the end of the bound list and returns its row.</summary>
        public UltraGridRow AddNew()
        {
            return Layout.Grid.AddNewRow();
        }
        /// <summary>The band's header; kept as set.</summary>
        public HeaderBase Header { get; } = new HeaderBase();
    }
}
