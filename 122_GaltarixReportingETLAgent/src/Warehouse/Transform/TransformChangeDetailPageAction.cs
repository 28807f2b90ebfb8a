/*
 * Turns a stream of page action records into two in-memory tables: one row per distinct page for
 * the page dimension, and one fact row per source record. Each record's date, time, machine,
 * module, station and user keys come from lookup helpers, and a single LookupOrInsertDimKey is
 * reused for every dimension. Page rows are keyed by page_id through a temporary "key" column and
 * primary key, so a later record for the same page updates the existing row instead of adding a
 * new one. That column and key are removed once the reader is exhausted, and document and batch
 * ids travel as strings beside the keys.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Services;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;
using Galtarix.Reporting.ETLAgent.Warehouse.Fact;
using Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup;


namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform
{
    class TransformChangeDetailPageAction : ITransformDataTask2
    {
        private IDBMSProvider _dbProvider;
        private int _etlJobKey = -1;

        private DBDataUtil _dbUtil = new DBDataUtil();
        private ILogger _logger = LogRegistry.GetLoggerInstance();
        
        public TransformChangeDetailPageAction(IDBMSProvider dbProvider, int etlJobKey)
        {
            _dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }

        /// <summary>
        /// result[1] and result[2] supply the schemas for the page and fact tables, and sourceData
        /// is read to its end.
        /// </summary>
        public void Transform(IDataReader sourceData, DataTable[] result)
        {
            //destination objects
            LookupDateKey lDate = new LookupDateKey();
            LookupTimeKey lTime = new LookupTimeKey();
            LookupOrInsertDimKey lUIns = new LookupOrInsertDimKey(null, _dbProvider, _etlJobKey);

            BatchDim dimB = new BatchDim();
            DocDim dimD = new DocDim();
            PageDim dimP = new PageDim();

            //destination tables
            DataTable tDimPage = dimP.CreateTableSchema(result[1]);
            tDimPage.Columns.Add(dimD.GetNameColumnName(), typeof(string));
            tDimPage.Columns.Add(dimB.GetNameColumnName(), typeof(string));
            tDimPage.Columns.Add("action_type", typeof(int));
            tDimPage.Columns.Add("key", typeof(string));
            tDimPage.Columns.Add("session_type", typeof(int));
            // This primary key is what lets Rows.Find locate a page's existing row.
            tDimPage.PrimaryKey = new DataColumn[] { tDimPage.Columns["key"] };

            // The page table sits in a DataSet so that EnforceConstraints can be switched around
            // row creation.
            DataSet ds = new DataSet();
            ds.Tables.Add(tDimPage);                

            ObjectAuditFact ofAct = new ObjectAuditFact();
            DataTable tFactActions = ofAct.CreateTableSchema(result[2]);
            tFactActions.Columns.Add(dimD.GetNameColumnName(), typeof(string));
            tFactActions.Columns.Add(dimB.GetNameColumnName(), typeof(string));
            tFactActions.Columns.Add(dimP.GetNameColumnName(), typeof(string));

            tDimPage.BeginLoadData();
            tFactActions.BeginLoadData();

            
            
            //things used in transformation process
            IDictionary<string, string> newDocPageKeyRegistry = new Dictionary<string, string>();

            long t0 = Environment.TickCount;

            int trCount = 0;

            //read from source
            while (sourceData.Read())
            {
                //convert key from source to corresponding # key
                //these map only a piece (time based) of the source primary key
                DateTime tActionDatetime = _dbUtil.GetDateOrDef(sourceData["action_datetime"]);
                // The date key and time key both come from the same action datetime.
                int actionDateKey = lDate.SetValue(tActionDatetime).LookupInt();
                int actionTimeKey = lTime.SetValue(tActionDatetime).LookupInt();
                int actionType = _dbUtil.GetIntOrDef(sourceData["action_type"]);

                int moduleKey, stationKey, userKey, machineKey;
                GetKeysForRecord(tActionDatetime, sourceData, lUIns, out moduleKey, out stationKey, out userKey, out machineKey);

                //map these attributes from source to destination
                dimP = new PageDim();
                dimP.EtlJobKey = _etlJobKey;
                dimP.PageId = _dbUtil.GetStringOrDef(sourceData["page_id"]);

                dimP.LastProcDateKey = actionDateKey; 
                dimP.LastProcTimeKey = actionTimeKey;
                dimP.DtLastProcDatetime = tActionDatetime;

                //source might map to create doc / update actions in the fact table
                string p = dimP.PageId;

                // For a page already seen, action type, document id and batch id take the current
                // record's values, so the row ends with whichever record came last in reader
                // order.
                if (newDocPageKeyRegistry.ContainsKey(p))
                {
                    DataRow updateDimPageRow = tDimPage.Rows.Find(p);
                    //default page to doc create
                    updateDimPageRow["action_type"] = actionType;
                    updateDimPageRow[dimD.GetNameColumnName()] = _dbUtil.GetStringOrDef(sourceData["doc_id"]);
                    updateDimPageRow[dimB.GetNameColumnName()] = _dbUtil.GetStringOrDef(sourceData["session_kc_batch_id"]);
                    updateDimPageRow["session_type"] = 0;

                    // For actions 10013 or 10001, the creation time is replaced only when the row
                    // has none (it equals the default for DateTime.MinValue) or this record is
                    // earlier. For example, stored 10:05 with a record at 10:00 becomes 10:00.
                    if( actionType == 10013 || actionType == 10001 )
                    {
                        //check for is the newer page create? (i.e. Ad Hoc scenario)
                        DateTime tCreateDatetime = _dbUtil.GetDateOrDef(updateDimPageRow["dt_create_datetime"]);
                        if (tCreateDatetime == _dbUtil.GetDateOrDef(DateTime.MinValue) || tActionDatetime < tCreateDatetime)
                        {
                            dimP.DtCreateDatetime = tActionDatetime;

                            dimP.CreateDateKey = actionDateKey;
                            dimP.CreateTimeKey = actionTimeKey;
                        }
                    }
                    dimP.MapUpdateDataRow(updateDimPageRow);
                }
                else
                {
                    // Constraints are off while the row is mapped and its key filled in. Setting
                    // them back to true re-checks them and throws if one fails, but the registry
                    // guarantees the page id is new.
                    ds.EnforceConstraints = false;
                    
                    //default page to doc create
                    if (actionType == 10013 || actionType == 10001)
                    {
                        // A page first seen on a create action takes its creation date and time
                        // from that record.
                        dimP.DtCreateDatetime = tActionDatetime;

                        dimP.CreateDateKey = actionDateKey;
                        dimP.CreateTimeKey = actionTimeKey;
                    }

                    DataRow newDimPageRow = dimP.MapNewDataRow(tDimPage);
                    newDimPageRow["key"] = p;
                    newDimPageRow["action_type"] = actionType;
                    newDimPageRow["session_type"] = 0;
                    newDimPageRow[dimD.GetNameColumnName()] = _dbUtil.GetStringOrDef(sourceData["doc_id"]);
                    newDimPageRow[dimB.GetNameColumnName()] = _dbUtil.GetStringOrDef(sourceData["session_kc_batch_id"]); 

                    newDocPageKeyRegistry.Add(p, p);
                    ds.EnforceConstraints = true;
                }
                             


                //map these attributes from source to fact action page to destination
                ofAct = new ObjectAuditFact();
                // Every source record yields its own fact row, whatever happened on the page row.
                ofAct.EtlJobKey = _etlJobKey; 

                ofAct.DateKey = actionDateKey;
                ofAct.MachineKey = machineKey;
                ofAct.ModKey = moduleKey;
                ofAct.StationKey = stationKey;
                ofAct.UserKey = userKey;
                ofAct.TimeKey = actionTimeKey;
                ofAct.ObjectActionKey = actionType;
                ofAct.IsInteractive = _dbUtil.GetBoolOrDef(sourceData["is_interactive"]);

                ofAct.SequenceNum = _dbUtil.GetIntOrDef(sourceData["sequence_num"]);

                if (actionType == 10010) //IMAGE_PAGE_REJECT
                {
                    // A reject note is looked up or inserted only for 10010. Other fact rows leave
                    // RejectNoteKey at whatever ObjectAuditFact holds by default.
                    ofAct.RejectNoteKey = lUIns.SetValue(new RejectNoteDim()
                    {
                        RejectNote = _dbUtil.GetStringOrDef(sourceData["reject_note"]),
                        EtlJobKey = _etlJobKey
                    }).LookupInt();
                }

                DataRow newFactActionRow = ofAct.MapNewDataRow(tFactActions);
                newFactActionRow[dimB.GetNameColumnName()] = _dbUtil.GetStringOrDef(sourceData["session_kc_batch_id"]);
                newFactActionRow[dimD.GetNameColumnName()] = _dbUtil.GetStringOrDef(sourceData["doc_id"]);
                newFactActionRow[dimP.GetNameColumnName()] = _dbUtil.GetStringOrDef(sourceData["page_id"]);

                // Because of the pre-increment, progress is logged on the 10,000th record, the
                // 20,000th, and so on.
                if ((++trCount % 10000) == 0)
                {
                    _logger.LogInfo(this.GetType(), "Transformed {0} records ... ", trCount.ToString());
                }
            }

            // AcceptChanges marks every row as Unchanged, so the rows no longer show as added.
            tDimPage.AcceptChanges();
            tFactActions.AcceptChanges();

            tDimPage.EndLoadData();
            tFactActions.EndLoadData();

            //strip PK
            tDimPage.PrimaryKey = null;
            tDimPage.Columns.Remove("key");

            // A DataTable can belong to only one DataSet, so removing it lets the caller add the
            // table elsewhere.
            ds.Tables.Remove(tDimPage);
            // Elapsed time is logged in whole seconds, since the integer division drops the
            // remainder.
            _logger.LogInfo(this.GetType(), "Time " + ((Environment.TickCount - t0) / 1000) + " seconds, Total transformed records = " + trCount);
        }

        /// <summary>
        /// Get the Module, Station, User and Machine Key for the current source IDataReader
        ///     based on values it contains
        /// </summary>
        /// <param name="sourceData"></param>
        /// <param name="dimLookupIns"></param>
        /// <param name="moduleKey"></param>
        /// <param name="stationKey"></param>
        /// <param name="userKey"></param>
        /// <param name="machineKey"></param>
        private void GetKeysForRecord(DateTime actionDateTime, IDataReader sourceData, LookupOrInsertDimKey dimLookupIns, out int moduleKey, out int stationKey, out int userKey, out int machineKey)
        {

            // Each SetValue replaces the dimension held by the shared lookup, so every LookupInt
            // returns the key for the dimension just set. Module and station go through ComposeKey
            // before lookup, and module, station and user take the action time as DtLastChange.
            machineKey = dimLookupIns.SetValue(new MachineDim() 
            { 
                MachineName= _dbUtil.GetStringOrDef(sourceData["session_machine_name"]),
                EtlJobKey = _etlJobKey
            }).LookupInt();

            moduleKey = dimLookupIns.SetValue(new ModDim()
            {
                ModId = _dbUtil.GetStringOrDef(sourceData["session_module_id"]),
                ModName = _dbUtil.GetStringOrDef(sourceData["session_module"]),
                ModType = _dbUtil.MOD_TYPE_STANDARD,
                DtLastChange = actionDateTime,
                EtlJobKey = _etlJobKey
            }.ComposeKey()).LookupInt();

            stationKey = dimLookupIns.SetValue(new StationDim()
            {
                SiteId= _dbUtil.GetKeyOrDef(sourceData["session_site_id"]),
                SiteName = _dbUtil.GetStringOrDef(sourceData["session_site_name"]),
                StationName = _dbUtil.GetStringOrDef(sourceData["session_station_id"]),
                DtLastChange = actionDateTime,
                EtlJobKey = _etlJobKey
            }.ComposeKey()).LookupInt();

            userKey = dimLookupIns.SetValue(new UserDim()
            {
                UserLogonName = _dbUtil.GetStringOrDef(sourceData["session_kc_user"]),
                UserFullname = _dbUtil.GetStringOrDef(sourceData["session_kc_user_fullname"]),
                DtLastChange = actionDateTime,
                EtlJobKey = _etlJobKey
            }).LookupInt();
        }
    }
}
