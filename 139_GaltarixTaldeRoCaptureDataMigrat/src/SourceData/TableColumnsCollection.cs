/*
 * Wraps one list of TableColumn objects and exposes it as ITableColumn through enumeration, Count
 * and an indexer. The internal ColumnsList hands out that same list for adding columns.
 */
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using Galtarix.CEBPM.DataLayer.Api;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
    /// <summary>
    /// Represents the collection of table columns.
    /// </summary>
    internal class TableColumnsCollection : IEnumerable<ITableColumn>, ITableColumnsCollection
    {
        private readonly System.Collections.ObjectModel.Collection<TableColumn> _wrappers = new System.Collections.ObjectModel.Collection<TableColumn>();

        public TableColumnsCollection()
        {
        }

        #region IEnumerable implementation

        public IEnumerator<ITableColumn> GetEnumerator()
        {
            // The list's IEnumerator<TableColumn> converts to IEnumerator<ITableColumn> through
            // interface covariance.
            return _wrappers.GetEnumerator();
        }

        #endregion

        #region IEnumerable implementation

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        #endregion

        #region ITableColumnsCollection members

        public int Count
        {
            get { return _wrappers.Count; }
        }
        internal System.Collections.ObjectModel.Collection<TableColumn> ColumnsList
        {
            // Returns the backing list itself, so columns added through it show up at once in
            // Count, the indexer and enumeration.
            get { return _wrappers; }
        }

        /// <summary>
        /// Gets a <see cref="ITableColumn"/> object at the given index.
        /// </summary>
        public ITableColumn this[int index]
        {
            // An index outside 0 to Count-1 throws ArgumentOutOfRangeException from the underlying
            // collection.
            get { return _wrappers[index]; }
        }

        #endregion
    }
}
