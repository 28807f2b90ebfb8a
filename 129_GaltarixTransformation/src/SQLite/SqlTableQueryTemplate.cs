using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Data;
using System.Data.SQLite;
using System.Threading.Tasks;

namespace Galtarix.Transformation.SQLite
{
    /// <summary> Template method pattern for running SQL queries on "tables" stored in a DataSet </summary>
    public abstract class SqlTableQueryTemplate
    {
        /// <summary> Bulk INSERT individual DataRows into the corresponding database table </summary>
        protected abstract void InsertRows(
            SQLiteConnection connection,
            SQLiteTransaction tsc,
            IEnumerable<DataRow> rowsToAdd);

        /// <summary> DELETE individual DataRows from the corresponding database table </summary>
        protected abstract void DeleteRows(
            SQLiteConnection connection,
            SQLiteTransaction tsc,
            IEnumerable<DataRow> rowsToRemove);

        /// <summary> UPDATE individual DataRows from the corresponding database table </summary>
        protected abstract void UpdateRows(
            SQLiteConnection connection,
            SQLiteTransaction tsc,
            IEnumerable<DataRow> rowsToUpdate);

        /// <summary>
        /// Runs deletes, then inserts, then updates on the caller's connection and transaction.
        /// Committing or rolling back is left to the caller.
        /// </summary>
        public void Save(
            SQLiteConnection connection,
            SQLiteTransaction tsc,
            IEnumerable<DataRow> dataRows)
        {
            // The incoming DataRows must be bucketed as 1 of 3 query types: DELETE,  INSERT, or UPDATE.
            var classesToRemove = new ConcurrentBag<DataRow>();
            // Parallel.ForEach adds from several threads, hence ConcurrentBag. The bags keep no
            // order, so rows reach the database in no set order relative to dataRows.
            var classesToAdd = new ConcurrentBag<DataRow>();
            var classesToUpdate = new ConcurrentBag<DataRow>();

            // For each of the corresponding row in dataRows, if it's state is one of DELETE, INSERT or UPDATE, put it
            // in the corresponding pool.
            Parallel.ForEach(dataRows,
                row =>
                {
                    switch (row.RowState)
                    {
                        case DataRowState.Added:
                            classesToAdd.Add(row);
                            break;
                        case DataRowState.Deleted:
                            classesToRemove.Add(row);
                            break;
                        case DataRowState.Modified:
                            classesToUpdate.Add(row);
                            break;
                        // Detached rows belong to no table, and Unchanged rows need no statement.
                        case DataRowState.Detached:
                        case DataRowState.Unchanged:
                            break;
                    }
                });

            // Empty buckets are skipped. The insert path reaches MultiInsert, which needs at least
            // one row.
            if (classesToRemove.Count > 0)
                DeleteRows(connection, tsc, classesToRemove);

            if (classesToAdd.Count > 0)
                InsertRows(connection, tsc, classesToAdd);

            if (classesToUpdate.Count > 0)
                UpdateRows(connection, tsc, classesToUpdate);
        }

        /// <summary>
        /// Deleted rows can only be read through their Original version, and all other states read
        /// the current value.
        /// </summary>
        protected static T GetDataRowValue<T>(DataRow row, string columnName)
        {
            return row.RowState != DataRowState.Deleted
                ? row.Field<T>(columnName)
                : row.Field<T>(columnName, DataRowVersion.Original);
        }
    }
}
