/*
 * Shared base for warehouse load tasks that stage a DataTable in a temp table. The constructor
 * derives the temp table name from the DataTable's name. BulkLoad creates that temp table and
 * bulk-copies the rows, recording how many were copied. CleanupTempData drops the temp table and
 * DisposeData releases the DataTable. Subclasses read _tempTable and the inserted count in their
 * own update queries.
 */
using System;
using System.Linq;
using System.Data;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Load
{
    internal class LoadDataTaskBase
    {
        protected DataTable _tDataTable = null;
        protected DataAccess.IDBMSProvider _dbProvider = null;
        protected int _insertedRowCount = 0;
        protected string _tempTable = string.Empty;
        protected Logging.ILogger _logger = Logging.LogRegistry.GetLoggerInstance();
        protected string _tableName = string.Empty;

        protected LoadDataTaskBase(DataTable tDataTable, DataAccess.IDBMSProvider dbProvider)
        {
            _tDataTable = tDataTable;
            _dbProvider = dbProvider;
            // The temp table name is set only when both the table and the provider are given;
            // otherwise _tempTable stays empty.
            if (_tDataTable != null)
            {
                _tableName = _tDataTable.TableName;
                if (_dbProvider != null)
                    _tempTable = _dbProvider.GetTempTableName(_tDataTable.TableName);
            }
        }

        protected void DropIndex(string name)
        {
            try
            {
                // Any failure is swallowed, including errors other than a missing index.
                _dbProvider.ExecuteNonQuery("drop index " + name);
            }
            catch { /*this might be the first time we run this task, if the index doesn't exist yet this will fail. We don't care about it as long as it doesn't impact performance*/ }
        }
        
        public virtual void CleanupTempData()
        {
            // With no temp table name, nothing is dropped and the provider is not used.
            if (!string.IsNullOrEmpty(_tempTable))
                _dbProvider.DropTempTable(_tempTable);
        }

        protected void SetInsertedRowCount(int count)
        {
            _insertedRowCount = count;
        }

        public int GetInsertedRowCount()
        {
            return _insertedRowCount;
        }

        public virtual int BulkLoad()
        {
            // A null or empty table leaves the count unchanged, so the value from an earlier load,
            // or 0, is returned.
            if (_tDataTable != null && _tDataTable.Rows.Count > 0)
            {
                // AcceptChanges removes rows marked Deleted and marks the rest Unchanged, so the
                // copy and the count below see only the table's current rows.
                _tDataTable.AcceptChanges();
                _dbProvider.CreateTempTable(_tempTable, _tDataTable);
                _dbProvider.ExecuteBulkCopyTask(_tempTable, _tDataTable);
                SetInsertedRowCount(_tDataTable.Rows.Count);
            }
            return GetInsertedRowCount();
        }

        public virtual void DisposeData()
        {
            if (_tDataTable != null)
            {
                // The field is set to null after disposing, so a second call does nothing and a
                // later BulkLoad loads no rows.
                _tDataTable.Clear();
                _tDataTable.Dispose();
                _tDataTable = null;
            }
        }
    }
}
