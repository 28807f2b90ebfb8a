/*
 * Turns source rows of batch field values into batch field fact rows in result[2], one row per
 * distinct pair of field key and batch id. Each field name is resolved to a key through
 * LookupOrInsertDimKey. A helper key column with a primary key lets a repeated pair find and
 * update its existing row instead of adding another. After the loop the helper key and primary key
 * are removed, leaving the fact columns plus the batch name and dt_last_proc_datetime columns.
 */
using System;
using System.Collections.Generic;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Warehouse.Extract;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;
using Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup;
using Galtarix.Reporting.ETLAgent.Warehouse.Fact;
using Galtarix.Reporting.ETLAgent.Services;
using Galtarix.Reporting.ETLAgent.DorvolinException;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform
{
    class TransformBatchField : ITransformDataTask2
    {
        IDBMSProvider _dbProvider;

        int _etlJobKey = -1;

        DBDataUtil _dbUtil = new DBDataUtil();

        ILogger _logger = LogRegistry.GetLoggerInstance();

        public TransformBatchField(IDBMSProvider dbProvider, int etlJobKey)
        {
            this._dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }

        public void Transform(IDataReader sourceData, DataTable[] result)
        {
            LookupDateKey lookupDateKey = new LookupDateKey();
            LookupTimeKey lookupTimeKey = new LookupTimeKey();
            LookupOrInsertDimKey lookupDimKey = new LookupOrInsertDimKey(null, _dbProvider, _etlJobKey);

            //-------------------------------
            // needed for aggregate upserts
            //-------------------------------
            BatchDim batchDim = new BatchDim();

            BatchFieldFact batchFieldFact = new BatchFieldFact();

            // result[2] gets its fact schema from BatchFieldFact before the helper columns are
            // added.
            batchFieldFact.CreateTableSchema(result[2]);
            DataTable tBatchFieldFact = result[2];
            tBatchFieldFact.Columns.Add(batchDim.GetNameColumnName(), typeof(string));
            tBatchFieldFact.Columns.Add("key", typeof(string));
            tBatchFieldFact.Columns.Add("dt_last_proc_datetime", typeof(DateTime));

            // This primary key is what Rows.Find uses for repeated pairs.
            tBatchFieldFact.PrimaryKey = new DataColumn[] { tBatchFieldFact.Columns["key"] };

            DataSet dsTransform = new DataSet();
            // The table sits in a DataSet so EnforceConstraints can be switched around inserts.
            dsTransform.Tables.Add(tBatchFieldFact);
            //-------------------------------

            tBatchFieldFact.BeginLoadData();

            long dwStart = Environment.TickCount;

            // Holds each composed key already given a row; its ContainsKey decides between update
            // and insert.
            IDictionary<string, string> updateList = new Dictionary<string, string>();

            int recordsTransformed = 0;
            while (sourceData.Read())
            {
                batchFieldFact = new BatchFieldFact();
                batchFieldFact.EtlJobKey = _etlJobKey;

                batchFieldFact.FieldKey = lookupDimKey.SetValue(
                            new FieldDim
                            {
                                FieldName = _dbUtil.GetStringOrDef(sourceData["field_name"]),
                                EtlJobKey = _etlJobKey
                            })
                            .LookupInt();
                batchFieldFact.FieldValue = _dbUtil.GetStringOrDef(sourceData["field_value"]);

                // Field key 7 with batch id "B42" gives "7_B42".
                string key= batchFieldFact.FieldKey + "_" + _dbUtil.GetStringOrDef(sourceData["session_kc_batch_id"]);

                if (updateList.ContainsKey(key))
                {
                    DataRow updateRu = tBatchFieldFact.Rows.Find(key);
                    batchFieldFact.MapUpdateDataRow(updateRu);
                }
                else
                {
                    // Constraints are off while the new row is filled and come back on once its
                    // key column is set.
                    dsTransform.EnforceConstraints = false;

                    DataRow insertRow = batchFieldFact.MapNewDataRow(tBatchFieldFact);
                    insertRow[batchDim.GetNameColumnName()] = _dbUtil.GetStringOrDef(sourceData["session_kc_batch_id"]);
                    insertRow["key"] = key;
                    insertRow["dt_last_proc_datetime"] = _dbUtil.GetDateOrDef(sourceData["session_end_datetime"]);
                    updateList.Add(key, key);

                    dsTransform.EnforceConstraints = true;
                }

                if ((++recordsTransformed) % 10000 == 0)
                    _logger.LogInfo(this.GetType(), "Transformed {0} records ... ", recordsTransformed.ToString());
            }

            // Marks all loaded and updated rows unchanged before the helper column is dropped.
            tBatchFieldFact.AcceptChanges();
            tBatchFieldFact.EndLoadData();

            tBatchFieldFact.PrimaryKey = null;
            // Removed only after the primary key is cleared, since a primary key column cannot be
            // removed.
            tBatchFieldFact.Columns.Remove("key");

            // Detaching from the DataSet lets the caller use the table alone or add it to another
            // DataSet.
            dsTransform.Tables.Remove(tBatchFieldFact);

            // TickCount counts milliseconds, so integer division by 1000 gives whole seconds.
            _logger.LogInfo(this.GetType(), "Time " + (Environment.TickCount - dwStart) / 1000 + " seconds, Total transformed records = " + recordsTransformed);
        }
    }
}
