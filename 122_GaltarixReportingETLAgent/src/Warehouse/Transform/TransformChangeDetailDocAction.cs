/*
 * Transforms change detail document action rows into document dimension rows in result[0],
 * document export facts in result[1] and object audit facts in result[2]. Each source row resolves
 * date, time, machine, module, station and user keys. It then always adds one audit row and either
 * adds or updates the document's row, keyed by doc id. The action code decides extra work: create
 * codes track the earliest create time, the export code adds an export fact, and reject codes set
 * the reject note key.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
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
    class TransformChangeDetailDocAction : ITransformDataTask2
    {
        IDBMSProvider _dbProvider;

        int _etlJobKey = -1;

        DBDataUtil _dbUtil = new DBDataUtil();

        ILogger _logger = LogRegistry.GetLoggerInstance();

        /// <summary>
        /// Apart from DocFromStatusSession each value is its own bit, so actions OR'ed into
        /// action_type stay separable.
        /// </summary>
        [FlagsAttribute]
        public enum DocumentAction
        {
            DocFromStatusSession = 0,
            NoAction = 1,
            Delete = 2,
            Create = 4,
            Reject = 8
        };

        public TransformChangeDetailDocAction(IDBMSProvider dbProvider, int etlJobKey)
        {
             this._dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }

        public void Transform(IDataReader sourceData, DataTable[] result)
        {
            //-------------------------------
            // Lookup Keys
            //-------------------------------
            LookupDateKey lookupDateKey = new LookupDateKey();
            LookupTimeKey lookupTimeKey = new LookupTimeKey();
            LookupOrInsertDimKey lookupDimKey = new LookupOrInsertDimKey(null, _dbProvider, _etlJobKey);

            //-------------------------------
            // needed for aggregate updates and inserts
            //-------------------------------
            DocDim docDim = new DocDim();

            // The doc schema is extended with action_type, session_type and a key column holding
            // the doc id, whose primary key serves Rows.Find.
            DataTable tDocDim = docDim.CreateTableSchema(result[0]);
            tDocDim.Columns.Add("action_type", typeof(int));
            tDocDim.Columns.Add("session_type", typeof(int));
            tDocDim.Columns.Add("key", typeof(string));

            tDocDim.PrimaryKey = new DataColumn[] { tDocDim.Columns["key"] };

            DataSet dsTransform = new DataSet();
            // In a DataSet so EnforceConstraints can be switched around inserts.
            dsTransform.Tables.Add(tDocDim);

            // contains known keys
            IDictionary<string, string> updateList = new Dictionary<string, string>();

            // to hold doc creation datetime
            IDictionary<string, DateTime> createDateTimeList = new Dictionary<string, DateTime>();

            BatchDim batchDim = new BatchDim();

            ObjectAuditFact aggrAudit = new ObjectAuditFact();
            // Besides the fact columns, the audit table carries the doc id and batch id, and the
            // export table the doc id, in added name columns.
            DataTable tDocBatchAuditFact = aggrAudit.CreateTableSchema(result[2]);
            tDocBatchAuditFact.Columns.Add(docDim.GetNameColumnName(), typeof(string));
            tDocBatchAuditFact.Columns.Add(batchDim.GetNameColumnName(), typeof(string));

            DocExportFact docExportFact = new DocExportFact();
            DataTable tDocExportFact = docExportFact.CreateTableSchema(result[1]);
            tDocExportFact.Columns.Add(docDim.GetNameColumnName(), typeof(string));


            tDocDim.BeginLoadData();
            tDocBatchAuditFact.BeginLoadData();
            tDocExportFact.BeginLoadData();

            long dwStart = Environment.TickCount;

            int recordsTransformed = 0;
            while (sourceData.Read())
            {
                // Both keys come from action_datetime and feed the doc's last-processed fields,
                // the audit row and any export row.
                DateTime actionDateTime = _dbUtil.GetDateOrDef(sourceData["action_datetime"]);
                int dateKey = lookupDateKey.SetValue(actionDateTime).LookupInt();
                int timeKey = lookupTimeKey.SetValue(actionDateTime).LookupInt();

                // The raw code becomes the audit row's ObjectActionKey and drives the switch
                // below.
                int objectActionKey = _dbUtil.GetIntOrDef(sourceData["action_type"]);

                // Any code outside the create list keeps NoAction.
                DocumentAction docAction = DocumentAction.NoAction;

                int moduleKey;
                int stationKey;
                int userKey;
                int machineKey;
                GetKeysForRecord(actionDateTime, sourceData, lookupDimKey, out moduleKey, out stationKey, out userKey, out machineKey);

                // A fresh DocDim per row carries this row's last-processed values; the stored row
                // for the doc is updated from it below.
                docDim = new DocDim();
                docDim.EtlJobKey = _etlJobKey;
                docDim.DocId = _dbUtil.GetStringOrDef(sourceData["doc_id"]);
                docDim.LastProcDateKey = dateKey;
                docDim.LastProcStationKey = stationKey;
                docDim.LastProcTimeKey = timeKey;
                docDim.LastProcUserKey = userKey;
                docDim.DtLastProcDatetime = actionDateTime;

                String docKey = docDim.DocId;

                // Aggregating processing times
                aggrAudit = new ObjectAuditFact();
                aggrAudit.EtlJobKey = _etlJobKey;
                aggrAudit.DateKey = dateKey;
                aggrAudit.TimeKey = timeKey;
                aggrAudit.UserKey = userKey;
                aggrAudit.MachineKey = machineKey;
                aggrAudit.ModKey = moduleKey;
                aggrAudit.StationKey = stationKey;
                aggrAudit.ObjectActionKey = objectActionKey;
                aggrAudit.IsInteractive = _dbUtil.GetBoolOrDef(sourceData["is_interactive"]);
                aggrAudit.SequenceNum = _dbUtil.GetIntOrDef(sourceData["sequence_num"]);

                // Codes not listed here get only the audit row and the doc row update.
                switch (objectActionKey)
                {
                    case 20001:
                    case 20005:
                    case 20013:
                    case 20016:
                        docAction = DocumentAction.Create;
                        // Only an earlier create action replaces the stored create time; an equal or
                        // later one leaves the create fields of this record unset.
                        if (createDateTimeList.ContainsKey(docKey))
                        {
                            DateTime creatDateTime = createDateTimeList[docKey];
                            if (creatDateTime > actionDateTime)
                            {
                                docDim.CreateDateKey = dateKey;
                                docDim.CreateTimeKey = timeKey;
                                docDim.DtCreateDatetime = actionDateTime;
                                createDateTimeList[docKey] = actionDateTime;
                            }
                        }
                        else
                        {
                            // A first create at 10:05 is recorded; a later create at 09:55 then
                            // replaces it, while one at 10:10 leaves that row's create fields
                            // unset.
                            createDateTimeList.Add(docKey, actionDateTime);
                            docDim.CreateDateKey = dateKey;
                            docDim.CreateTimeKey = timeKey;
                            docDim.DtCreateDatetime = actionDateTime;
                        }
                        break;
                    case 20004:
                        // The export connector serves as both id and name of an export-type
                        // module, with ComposeKey run before the lookup.
                        int exportModKey = lookupDimKey.SetValue(new ModDim
                              {
                                  ModId = _dbUtil.GetStringOrDef(sourceData["export_connector"]),
                                  ModName = _dbUtil.GetStringOrDef(sourceData["export_connector"]),
                                  ModType = _dbUtil.MOD_TYPE_EXPORT,
                                  DtLastChange = actionDateTime,
                                  EtlJobKey = _etlJobKey
                              }
                              .ComposeKey()).LookupInt();

                        aggrAudit.ExportModKey = exportModKey;

                        docExportFact = new DocExportFact();
                        // Export facts get ExportDocId -1 and carry the doc id in the added name
                        // column instead.
                        docExportFact.ExportDocId = -1;
                        docExportFact.ExportModKey = exportModKey;
                        docExportFact.ExportStationKey = stationKey;
                        docExportFact.ExportTimeKey = timeKey;
                        docExportFact.ExportDateKey = dateKey;
                        docExportFact.EtlJobKey = _etlJobKey;

                        DataRow drocef = docExportFact.MapNewDataRow(tDocExportFact);
                        drocef[docDim.GetNameColumnName()] = docDim.DocId;
                        break;
                    case 20007: // Reject Doc
                        // The reject note text is resolved to a RejectNoteDim key.
                        int rejectNoteKey = lookupDimKey.SetValue(new RejectNoteDim
                                            {
                                                RejectNote = _dbUtil.GetStringOrDef(sourceData["reject_note"]),
                                                EtlJobKey = _etlJobKey
                                            }).LookupInt();
                        aggrAudit.RejectNoteKey = rejectNoteKey;
                        break;
                    case 20008:
                        // The rejectNoteKey declared under 20007 is in scope here, since switch
                        // sections share one scope, so it is assigned before use.
                        rejectNoteKey = -1;
                        aggrAudit.RejectNoteKey = rejectNoteKey;
                        break;
                }

                if (updateList.ContainsKey(docKey))
                {
                    // Finds the doc's row through the primary key on the key column.
                    DataRow updateRu = tDocDim.Rows.Find(docKey);
                    // Flags accumulate: a doc first seen with a create row stores 4, and a later
                    // non-create row ORs in 1, giving 5.
                    updateRu["action_type"] = (_dbUtil.GetIntOrDef(updateRu["action_type"]) |
                                                      (int)docAction);
                    docDim.MapUpdateDataRow(updateRu);
                }
                else
                {
                    // Constraints are off while the new row is filled without its key and are
                    // checked again once the key is set.
                    dsTransform.EnforceConstraints = false;

                    DataRow insertRow = docDim.MapNewDataRow(tDocDim);
                    insertRow["action_type"] = (int)docAction;
                    insertRow["key"] = docKey;
                    updateList.Add(docKey, docKey);

                    dsTransform.EnforceConstraints = true;
                }
                {
                    // Each source row adds exactly one audit row, whatever its code, with the
                    // batch id and doc id in the added name columns.
                    DataRow godar = aggrAudit.MapNewDataRow(tDocBatchAuditFact);
                    godar[batchDim.GetNameColumnName()] = _dbUtil.GetStringOrDef(sourceData["session_kc_batch_id"]);
                    godar[docDim.GetNameColumnName()] = docDim.DocId;

                    if (++recordsTransformed % 10000 == 0)
                        _logger.LogInfo(this.GetType(), "Transformed {0} records ... ", recordsTransformed.ToString());
                }
            }

            tDocDim.AcceptChanges();
            tDocBatchAuditFact.AcceptChanges();
            tDocExportFact.AcceptChanges();

            tDocDim.EndLoadData();
            tDocBatchAuditFact.EndLoadData();
            tDocExportFact.EndLoadData();

            tDocDim.PrimaryKey = null;
            // Runs after the primary key is cleared, since a primary key column cannot be removed;
            // action_type and session_type stay in the result.
            tDocDim.Columns.Remove("key");

            // Detaching lets the caller use the table alone or add it to another DataSet.
            dsTransform.Tables.Remove(tDocDim);

            _logger.LogInfo(this.GetType(), "Time " + (Environment.TickCount - dwStart) / 1000 + " seconds, Total transformed records = " + recordsTransformed);

        }

        /// <summary>
        /// Resolves the machine, module, station and user keys for one source row through the
        /// shared LookupOrInsertDimKey, each dimension stamped with this job's key.
        /// </summary>
        private void GetKeysForRecord(DateTime actionDateTime, IDataReader sourceData, LookupOrInsertDimKey dimLookupIns, out int moduleKey, out int stationKey, out int userKey, out int machineKey)
        {
            //-------------------------------
            // Lookup Keys
            //-------------------------------
            machineKey = dimLookupIns.SetValue(
                new MachineDim
                {
                    MachineName = _dbUtil.GetStringOrDef(sourceData["session_machine_name"]),
                    EtlJobKey = _etlJobKey
                }).LookupInt();

            // A standard-type module, with DtLastChange set to the action time and ComposeKey run
            // before the lookup.
            moduleKey = dimLookupIns.SetValue(
                new ModDim
                {
                    ModId = _dbUtil.GetStringOrDef(sourceData["session_module_id"]),
                    ModName = _dbUtil.GetStringOrDef(sourceData["session_module"]),
                    ModType = _dbUtil.MOD_TYPE_STANDARD,
                    DtLastChange = actionDateTime,
                    EtlJobKey = _etlJobKey
                }
                .ComposeKey()).LookupInt();

            // ComposeKey builds StationNameSiteId from the session station id and site id, so
            // "ScanA" and 12 give "ScanA_12" before the lookup.
            stationKey = dimLookupIns.SetValue(
                new StationDim
                {
                    SiteId = _dbUtil.GetKeyOrDef(sourceData["session_site_id"]),
                    SiteName = _dbUtil.GetStringOrDef(sourceData["session_site_name"]),
                    StationName = _dbUtil.GetStringOrDef(sourceData["session_station_id"]),
                    DtLastChange = actionDateTime,
                    EtlJobKey = _etlJobKey
                }
                .ComposeKey()).LookupInt();

            // Users are looked up by logon and full name, with DtLastChange set to the action
            // time.
            userKey = dimLookupIns.SetValue(
                new UserDim
                {
                    UserLogonName = _dbUtil.GetStringOrDef(sourceData["session_kc_user"]),
                    UserFullname = _dbUtil.GetStringOrDef(sourceData["session_kc_user_fullname"]),
                    DtLastChange = actionDateTime,
                    EtlJobKey = _etlJobKey
                }).LookupInt();

        }
    }
}
