// Stand-in for Infragistics.Win.UltraWinDataSource.UltraDataSource: an in-memory data source for a grid.
// Bound to a grid, it hands over its band's rows as a list (a DataTable's view) with a column per
// column of the band; rows added through the grid land in it.
using System.Collections;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinDataSource
{
    public class UltraDataSource : Component, IListSource, ISupportInitialize
    {
        /// <summary>Raised when the edit of a row has ended.</summary>
        public event RowEndEditEventHandler RowEndEdit;

        public UltraDataSource()
        {
            Band = new UltraDataBand();
        }

        public UltraDataSource(IContainer container) : this()
        {
            container.Add(this);
        }

        public UltraDataBand Band { get; }

        /// <summary>The rows of the root band (the rows of its table).</summary>
        public UltraDataRowsCollection Rows
        {
            get { return new UltraDataRowsCollection(Band.Table); }
        }

        bool IListSource.ContainsListCollection
        {
            get { return false; }
        }

        IList IListSource.GetList()
        {
            return ((IListSource)Band.Table).GetList();
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
    }
}
