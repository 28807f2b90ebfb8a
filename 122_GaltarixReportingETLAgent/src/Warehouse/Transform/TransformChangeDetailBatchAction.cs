/*
 * Turns batch change-detail rows into a batch dimension table and an object audit fact table.
 * Transform reads each source row once and resolves its date, time, machine, module, station, user
 * and batch class keys through lookup helpers. It then writes one fact row per source row and
 * keeps a single batch row per batch id, creating that row on first sight and updating it on later
 * rows. GetKeysForRecord gathers the four session-related keys. Both tables are filled in
 * bulk-load mode, and their changes are accepted before the method returns.
 */
using System;
using System.Data;
using System.Collections.Generic;

using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;
using Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup;
using Galtarix.Reporting.ETLAgent.Warehouse.Fact;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform
{
    class TransformChangeDetailBatchAction : ITransformDataTask2
    {
        IDBMSProvider _dbProvider = null;
        int _etlJobKey = -1;
        ILogger _logger = LogRegistry.GetLoggerInstance();
        private DBDataUtil _dbUtil = new DBDataUtil();

        public TransformChangeDetailBatchAction(IDBMSProvider dbProvider, int etlJobKey)
        {
            _dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }
        /// <summary>
        /// Builds the batch table through CreateTableSchema on result[0] and the fact table on
        /// result[2]. sourceData must expose every column read below by name, and it is read to its
        /// end.
        /// </summary>
        public void Transform(IDataReader sourceData, DataTable[] result)
        {
            #region variables

            // cache control
            IDictionary<string, string> mapRowExist = new Dictionary<string, string>();

            // dims
            BatchDim batchDim = new BatchDim();
            DataTable fctRepDimBatchTable = batchDim.CreateTableSchema(result[0]);
            // Rows.Find below searches this key column with the batch id, which is how a repeat
            // batch finds its existing row.
            fctRepDimBatchTable.PrimaryKey = new DataColumn[] { fctRepDimBatchTable.Columns[batchDim.GetNameColumnName()] };

            // fact
            ObjectAuditFact objectAuditFactTmp = new ObjectAuditFact();
            DataTable fctRepFactObjectAuditTable = objectAuditFactTmp.CreateTableSchema(result[2]);
            // This extra string column holds the batch id that each fact row carries.
            fctRepFactObjectAuditTable.Columns.Add(batchDim.GetNameColumnName(), typeof(string));

            // loading mode
            fctRepDimBatchTable.BeginLoadData();
            // BeginLoadData turns off notifications, index upkeep and constraint checks until
            // EndLoadData, which is when the batch table's primary key is enforced.
            fctRepFactObjectAuditTable.BeginLoadData();

            // progress counter
            long t1 = Environment.TickCount;
            int ctRecProcessed = 0;

            #endregion

            while (sourceData.Read())
            {
                LookupDateKey dateKeyLookupIns = new LookupDateKey();
                LookupTimeKey timeKeyLookupIns = new LookupTimeKey();
                // One lookup instance resolves all dimension keys of this row; each SetValue
                // replaces the value that the next LookupInt resolves.
                LookupOrInsertDimKey dimLookupIns = new LookupOrInsertDimKey(null, _dbProvider, _etlJobKey);

                DateTime actionDateTime = _dbUtil.GetDateOrDef(sourceData["action_datetime"]);
                int actionDateKey = dateKeyLookupIns.SetValue(actionDateTime).LookupInt();
                int actionTimeKey = timeKeyLookupIns.SetValue(actionDateTime).LookupInt();
                int actionType = _dbUtil.GetIntOrDef(sourceData["action_type"]);

                int moduleKey = -1;
                int stationKey = -1;
                int userKey = -1;
                int machineKey = -1;
                // Resolves the machine, module, station and user keys in one call. Machine feeds
                // only the fact; the other three also feed the batch row.
                GetKeysForRecord(actionDateTime, sourceData, dimLookupIns, out moduleKey, out stationKey, out userKey, out machineKey);

                // A fresh BatchDim holds only this row's values, which go either into a new row or
                // into the stored row through MapUpdateDataRow.
                batchDim = new BatchDim();
                batchDim.EtlJobKey = _etlJobKey;
                batchDim.BatchClassKey = dimLookupIns
                .SetValue(new BatchClassDim()
                {
                    BatchClass = _dbUtil.GetStringOrDef(sourceData["session_batch_class"]),
                    BatchClassDescr = _dbUtil.GetStringOrDef(sourceData["session_batch_class_descr"]),
                    EtlJobKey = _etlJobKey,
                    DtLastChange = actionDateTime
                }).LookupInt();

                batchDim.BatchDescr = _dbUtil.GetStringOrDef(sourceData["session_batch_descr"]);
                batchDim.BatchId = _dbUtil.GetStringOrDef(sourceData["session_kc_batch_id"]);
                batchDim.BatchName = _dbUtil.GetStringOrDef(sourceData["session_batch_name"]);
                batchDim.BatchPriority = _dbUtil.GetIntOrDef(sourceData["session_batch_priority"]);
                // Every row sets the last-processed date, time, station, module and user keys from
                // its own action.
                batchDim.LastProcDateKey = actionDateKey;
                batchDim.LastProcTimeKey = actionTimeKey;
                batchDim.LastProcStationKey = stationKey;
                batchDim.LastProcModKey = moduleKey;
                batchDim.LastProcUserKey = userKey;

                // fact
                objectAuditFactTmp = new ObjectAuditFact();
                objectAuditFactTmp.EtlJobKey = _etlJobKey;
                objectAuditFactTmp.DateKey = actionDateKey;
                objectAuditFactTmp.TimeKey = actionTimeKey;
                objectAuditFactTmp.UserKey = userKey;
                objectAuditFactTmp.StationKey = stationKey;
                objectAuditFactTmp.ModKey = moduleKey;
                objectAuditFactTmp.MachineKey = machineKey;
                objectAuditFactTmp.ObjectActionKey = actionType;
                objectAuditFactTmp.IsInteractive = _dbUtil.GetBoolOrDef(sourceData["is_interactive"]);
                objectAuditFactTmp.SequenceNum = _dbUtil.GetIntOrDef(sourceData["sequence_num"]);

                #region object action -> batch dim specific mapping
                // Only three action types touch extra batch fields. 30001 sets the create keys and
                // user, 30002 sets the delete keys and IsDeleted, and 30007 sets the export keys
                // and IsExported. Any other type changes only the last-processed fields.
                if (actionType == 30001)
                {
                    batchDim.CreateDateKey = actionDateKey;
                    batchDim.CreateTimeKey = actionTimeKey;
                    batchDim.CreateUserKey = userKey;
                    batchDim.CreateStationKey = stationKey;

                }
                else if (actionType == 30002)
                {
                    batchDim.DeleteDateKey = actionDateKey;
                    batchDim.DeleteTimeKey = actionTimeKey;
                    batchDim.IsDeleted = true;

                }
                else if (actionType == 30007)
                {
                    batchDim.ExportDateKey = actionDateKey;
                    batchDim.ExportTimeKey = actionTimeKey;
                    batchDim.IsExported = true;

                }
                #endregion

                // Every source row adds exactly one fact row, whether or not its batch was seen
                // before.
                DataRow newFactRow = objectAuditFactTmp.MapNewDataRow(fctRepFactObjectAuditTable);
                newFactRow["batch_id"] = _dbUtil.GetStringOrDef(sourceData["session_kc_batch_id"]);

                // dimension updates
                if (!mapRowExist.ContainsKey(batchDim.BatchId))
                {
                    // This is the first row for the batch id, so a new dimension row is added and
                    // the id is recorded. For example, three rows for one batch give one new row
                    // and two updates.
                    DataRow newRow = batchDim.MapNewDataRow(fctRepDimBatchTable);
                    newRow["batch_id"] = _dbUtil.GetStringOrDef(sourceData["session_kc_batch_id"]);
                    mapRowExist.Add(batchDim.BatchId, batchDim.BatchId);
                }
                else
                {
                    // The id was added earlier, so Find returns that row, and MapUpdateDataRow
                    // applies this row's values to it.
                    DataRow foundRow = fctRepDimBatchTable.Rows.Find(batchDim.BatchId);
                    batchDim.MapUpdateDataRow(foundRow);
                }

                // progress reporter
                if (((++ctRecProcessed) % 10000) == 0)
                {
                    _logger.LogInfo(GetType(), "Transformed {0} records ... ", ctRecProcessed.ToString());
                }
            }

            // AcceptChanges marks all added and modified rows Unchanged before load mode ends.
            fctRepDimBatchTable.AcceptChanges();
            fctRepFactObjectAuditTable.AcceptChanges();

            fctRepDimBatchTable.EndLoadData();
            fctRepFactObjectAuditTable.EndLoadData();
            // TickCount is in milliseconds and integer division truncates, so 2500 ms logs as 2
            // seconds.
            _logger.LogInfo(GetType(), "Time " + ((Environment.TickCount - t1) / 1000) + " seconds, " +
                                       "Total transformed records = " + ctRecProcessed);
        }

        /// <summary>
        /// Resolves four dimension keys for one source row through the caller's lookup instance and
        /// returns them through out parameters. Module and station pass their ComposeKey result,
        /// while machine and user pass the dimension object itself.
        /// </summary>
        private void GetKeysForRecord(DateTime actionDateTime, IDataReader sourceData, LookupOrInsertDimKey dimLookupIns, out int moduleKey, out int stationKey, out int userKey, out int machineKey)
        {
            machineKey = dimLookupIns
                    .SetValue(new MachineDim()
                    {
                        EtlJobKey = _etlJobKey,
                        MachineName = _dbUtil.GetStringOrDef(sourceData["session_machine_name"]),
                    })
                    .LookupInt();

            moduleKey = dimLookupIns
                .SetValue(new ModDim()
                {
                    EtlJobKey = _etlJobKey,
                    ModId = _dbUtil.GetStringOrDef(sourceData["session_module_id"]),
                    ModName = _dbUtil.GetStringOrDef(sourceData["session_module"])
                    , ModType = _dbUtil.MOD_TYPE_STANDARD,
                    DtLastChange = actionDateTime
                }.ComposeKey())
                .LookupInt();

            stationKey = dimLookupIns
                    .SetValue(new StationDim()
                    {
                        StationName = _dbUtil.GetStringOrDef(sourceData["session_station_id"]),
                        SiteId = _dbUtil.GetKeyOrDef(sourceData["session_site_id"]),
                        SiteName = _dbUtil.GetStringOrDef(sourceData["session_site_name"]),
                        EtlJobKey = _etlJobKey,
                        DtLastChange = actionDateTime
                    }.ComposeKey())
                    .LookupInt();


            userKey = dimLookupIns
                .SetValue(new UserDim()
                {
                    UserLogonName = _dbUtil.GetStringOrDef(sourceData["session_kc_user"]),
                    UserFullname = _dbUtil.GetStringOrDef(sourceData["session_kc_user_fullname"]),
                    EtlJobKey = _etlJobKey,
                    DtLastChange = actionDateTime
                })
                .LookupInt();

        }
    }



}
