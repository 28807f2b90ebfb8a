/*
 * Reduces batch-edit source rows to one fact row per batch_edit_id, keeping the date key of the
 * first row seen for each id. A single BatchEditFact is overwritten on every row. hashCheck serves
 * as the set of ids already mapped, and the table built from result[0] gets batch_edit_id as its
 * primary key.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;
using Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup;
using System.Collections.Generic;
using Galtarix.Reporting.ETLAgent.Warehouse.Fact;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Warehouse.Extract;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform
{
    class TransformBatchEdit : ITransformDataTask2
    {
        IDBMSProvider _dbProvider = null;
        int _etlJobKey = -1;
        DBDataUtil _dbUtil = new DBDataUtil();
        ILogger _logger = LogRegistry.GetLoggerInstance();

        public TransformBatchEdit(IDBMSProvider dbProvider, int etlJobKey)
        {
            _dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }

        public void Transform(IDataReader sourceData, DataTable[] result)
        {
            IDictionary<String, String> hashCheck = new Dictionary<String, String>();
            BatchEditFact batchEditFact = new BatchEditFact();
            // Only result[0] is used, so result needs at least one table.
            DataTable batchEditFactDT = batchEditFact.CreateTableSchema(result[0]);
            batchEditFactDT.PrimaryKey = new DataColumn[] { batchEditFactDT.Columns["batch_edit_id"] };
            batchEditFactDT.BeginLoadData();
            int transformedCount = 0;
            long startLogTime = System.Environment.TickCount;

            LookupDateKey lookupDate = new LookupDateKey();

            while (sourceData.Read())
            {
                string batchEditId = _dbUtil.GetStringOrDef(sourceData["batch_edit_id"]);
                // This field and DateKey below are overwritten on every row, including rows whose
                // id was already mapped, but only an id's first occurrence is written out.
                batchEditFact.BatchEditId = batchEditId;

                DateTime actionDateTime = _dbUtil.GetDateOrDef(sourceData["action_datetime"]);
                int dateKey = lookupDate.SetValue(actionDateTime).LookupInt();
                batchEditFact.DateKey = dateKey;

                // Source ids A, A, B give two rows, with A carrying the date key of its first row.
                if (!hashCheck.ContainsKey(batchEditId))
                {
                    DataRow drFirst = batchEditFactDT.Rows.Find(batchEditId);
                    batchEditFact.MapNewDataRow(batchEditFactDT);
                    hashCheck[batchEditId] = batchEditId;
                }
                
                // Counts every row read, duplicates included, so the logged total can exceed the
                // rows produced: 3 for the A, A, B example.
                if ((++transformedCount) % 10000 == 0)
                {
                    _logger.LogInfo(GetType(), "Transformed {0} records ... ", transformedCount.ToString());
                }
            }

            batchEditFactDT.AcceptChanges();
            batchEditFactDT.EndLoadData();
            _logger.LogInfo(GetType(), "Time " + (System.Environment.TickCount - startLogTime) / 1000 + " seconds, Total transformed records = " + transformedCount);
        }
    }
}
