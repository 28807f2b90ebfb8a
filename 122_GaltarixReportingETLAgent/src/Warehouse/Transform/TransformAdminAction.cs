/*
 * Turns admin-action source rows into admin audit fact rows. For each row read, it builds a fresh
 * AdminAuditFact and fills its date and HHMMSS time keys from action_datetime. It copies id and
 * type columns through DBDataUtil's default-on-missing getters. It resolves dimension keys through
 * one shared LookupOrInsertDimKey: five parameter value/version pairs as AdminValueDim, then
 * program, station, machine and user. MapNewDataRow appends each fact to the table
 * CreateTableSchema builds from result[2], loaded between BeginLoadData and EndLoadData.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;
using Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup;
using Galtarix.Reporting.ETLAgent.Warehouse.Fact;
using System.Collections.Generic;
using Galtarix.Reporting.ETLAgent.DorvolinException;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Warehouse.Extract;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform
{
    class TransformAdminAction : ITransformDataTask2
    {
        IDBMSProvider _dbProvider = null;
        int _etlJobKey = -1;
        DBDataUtil _dbUtil = new DBDataUtil();
        ILogger _logger = LogRegistry.GetLoggerInstance();

        public TransformAdminAction(IDBMSProvider dbProvider, int etlJobKey)
        {
            _dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }

        /// <summary>
        /// Reads sourceData to its end; result must hold at least three tables, as result[2] is
        /// indexed directly and serves as the schema source.
        /// </summary>
        public void Transform(IDataReader sourceData, DataTable[] result)
        {
            IDictionary<String, String> hashCheck = new Dictionary<String, String>();
            long startLogTime = System.Environment.TickCount;
            int transformedCount = 0;

            AdminAuditFact adminAuditFact = new AdminAuditFact();
            DataTable adminAuditFactDT = adminAuditFact.CreateTableSchema(result[2]);

            LookupDateKey lookupDate = new LookupDateKey();
            // The date and time lookups are single instances reused for every row; each SetValue
            // overwrites their state, so SetValue and LookupInt stay paired in one expression.
            LookupTimeKey lookupTime = new LookupTimeKey();
            // One lookup object serves every dimension type, and each SetValue replaces the value
            // it resolves next.
            LookupOrInsertDimKey lookupDim = new LookupOrInsertDimKey(null, _dbProvider, _etlJobKey);

            // BeginLoadData suspends notifications, index maintenance and constraint checks until
            // EndLoadData turns them back on.
            adminAuditFactDT.BeginLoadData();

            while (sourceData.Read())
            {
                // A new fact per row keeps values set for the previous row from carrying into this
                // one.
                adminAuditFact = new AdminAuditFact();
                DateTime actionDateTime = _dbUtil.GetDateOrDef(sourceData["action_datetime"]);

                adminAuditFact.EtlJobKey = _etlJobKey; //init with key of current Etl Job. Never changes after this.
                adminAuditFact.AdminAuditId = _dbUtil.GetStringOrDef(sourceData["admin_action_id"]);
                adminAuditFact.SequenceNum = _dbUtil.GetIntOrDef(sourceData["sequence_num"]);
                adminAuditFact.DateKey = lookupDate.SetValue(actionDateTime).LookupInt();
                // Uses the same DateTime as the date key, so both keys describe one moment;
                // 09:30:15 gives time key 93015.
                adminAuditFact.TimeKey = lookupTime.SetValue(actionDateTime).LookupInt();
                adminAuditFact.ActionId = _dbUtil.GetKeyOrDef(sourceData["action_id"]);
                adminAuditFact.ActionTypeId = _dbUtil.GetKeyOrDef(sourceData["action_type_id"]);
                
                adminAuditFact.ContextId = _dbUtil.GetKeyOrDef(sourceData["context_id"]);
                adminAuditFact.Param1Type = _dbUtil.GetKeyOrDef(sourceData["p1_type"]);  
                // Each parameter's value and version strings are looked up as separate
                // AdminValueDim entries, which makes ten lookups per source row for the five
                // parameters.
                adminAuditFact.Param1ValueKey = lookupDim.SetValue(new AdminValueDim() { EtlJobKey = _etlJobKey, AdminValue = _dbUtil.GetStringOrDef(sourceData["p1_value"])}).LookupInt();
                adminAuditFact.Param1VersionKey = lookupDim.SetValue(new AdminValueDim() { EtlJobKey = _etlJobKey, AdminValue = _dbUtil.GetStringOrDef(sourceData["p1_version"])}).LookupInt();
                adminAuditFact.Param2Type = _dbUtil.GetKeyOrDef(sourceData["p2_type"]);  
                adminAuditFact.Param2ValueKey = lookupDim.SetValue(new AdminValueDim() { EtlJobKey = _etlJobKey, AdminValue = _dbUtil.GetStringOrDef(sourceData["p2_value"])}).LookupInt();
                adminAuditFact.Param2VersionKey = lookupDim.SetValue(new AdminValueDim() { EtlJobKey = _etlJobKey, AdminValue = _dbUtil.GetStringOrDef(sourceData["p2_version"])}).LookupInt();
                adminAuditFact.Param3Type = _dbUtil.GetKeyOrDef(sourceData["p3_type"]);  
                adminAuditFact.Param3ValueKey = lookupDim.SetValue(new AdminValueDim() { EtlJobKey = _etlJobKey, AdminValue = _dbUtil.GetStringOrDef(sourceData["p3_value"])}).LookupInt();
                adminAuditFact.Param3VersionKey = lookupDim.SetValue(new AdminValueDim() { EtlJobKey = _etlJobKey, AdminValue = _dbUtil.GetStringOrDef(sourceData["p3_version"])}).LookupInt();
                adminAuditFact.Param4Type = _dbUtil.GetKeyOrDef(sourceData["p4_type"]);  
                adminAuditFact.Param4ValueKey = lookupDim.SetValue(new AdminValueDim() { EtlJobKey = _etlJobKey, AdminValue = _dbUtil.GetStringOrDef(sourceData["p4_value"])}).LookupInt();
                adminAuditFact.Param4VersionKey = lookupDim.SetValue(new AdminValueDim() { EtlJobKey = _etlJobKey, AdminValue = _dbUtil.GetStringOrDef(sourceData["p4_version"])}).LookupInt();
                adminAuditFact.Param5Type = _dbUtil.GetKeyOrDef(sourceData["p5_type"]);  
                adminAuditFact.Param5ValueKey = lookupDim.SetValue(new AdminValueDim() { EtlJobKey = _etlJobKey, AdminValue = _dbUtil.GetStringOrDef(sourceData["p5_value"]) }).LookupInt();
                adminAuditFact.Param5VersionKey = lookupDim.SetValue(new AdminValueDim() { EtlJobKey = _etlJobKey, AdminValue = _dbUtil.GetStringOrDef(sourceData["p5_version"]) }).LookupInt();
                
                // Program
                ModDim modDimPG = new ModDim() { ModId = _dbUtil.GetStringOrDef(sourceData["action_mod_id"]), ModName = _dbUtil.GetStringOrDef(sourceData["action_mod_name"]), DtLastChange = actionDateTime, ModType = _dbUtil.MOD_TYPE_STANDARD, EtlJobKey = _etlJobKey};
                // Program and station are resolved through the key their ComposeKey returns, while
                // machine and user below pass the dimension object itself.
                adminAuditFact.ProgramKey = lookupDim.SetValue(modDimPG.ComposeKey()).LookupInt();
                //Station
                StationDim stationDim = new StationDim() { StationName = _dbUtil.GetStringOrDef(sourceData["action_station_id"]), SiteId = _dbUtil.GetIntOrDef(sourceData["action_site_id"]), SiteName = _dbUtil.GetStringOrDef(sourceData["action_site_name"]), DtLastChange = actionDateTime, EtlJobKey = _etlJobKey};
                adminAuditFact.StationKey = lookupDim.SetValue(stationDim.ComposeKey()).LookupInt();
                //Machine
                MachineDim machineDim = new MachineDim() { MachineName = _dbUtil.GetStringOrDef(sourceData["action_machine_name"]), EtlJobKey = _etlJobKey};
                adminAuditFact.MachineKey = lookupDim.SetValue(machineDim).LookupInt();
                //User
                UserDim userDim = new UserDim() { UserLogonName = _dbUtil.GetStringOrDef(sourceData["action_user"]), UserFullname = _dbUtil.GetStringOrDef(sourceData["action_user_fullname"]), DtLastChange = actionDateTime, EtlJobKey = _etlJobKey };
                adminAuditFact.UserKey = lookupDim.SetValue(userDim).LookupInt();
                
                adminAuditFact.MapNewDataRow(adminAuditFactDT);

                // The pre-increment makes the progress message appear at 10000, 20000 and so on.
                if ((++transformedCount) % 10000 == 0)
                {
                    _logger.LogInfo(GetType(), "Transformed {0} records ... ", transformedCount.ToString());
                }
            }

            // AcceptChanges marks every loaded row Unchanged before constraints are checked again
            // at EndLoadData.
            adminAuditFactDT.AcceptChanges();
            adminAuditFactDT.EndLoadData();
            // TickCount counts milliseconds and the division is integer, so 2500 ms logs as 2
            // seconds.
            _logger.LogInfo(GetType(), "Time " + (System.Environment.TickCount - startLogTime) / 1000 + " seconds, Total transformed records = " + transformedCount);
        }
    }
}
