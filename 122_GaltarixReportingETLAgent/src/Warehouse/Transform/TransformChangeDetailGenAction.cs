using System;
using System.Linq;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using System.Data;
using Galtarix.Reporting.ETLAgent.Warehouse.Fact;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform
{
    /// <summary>
    /// Turns change detail rows into object audit fact rows, looking up or inserting the dimension
    /// rows they refer to.
    /// </summary>
    class TransformChangeDetailGenAction : ITransformDataTask2
    {
        /// <summary>
        /// Provides access to data in the WH database.
        /// </summary>
        private IDBMSProvider _dbProvider;

        /// <summary>
        /// The ETL Job key for current job
        /// </summary>
        private Int32 _etlJobKey = -1;

        /// <summary>
        /// Utility class for data cleanup
        /// </summary>
        private DBDataUtil _dbUtil = new DBDataUtil();

        /// <summary>
        /// Handles message logging in the WH database.
        /// </summary>
        private ILogger _logger = LogRegistry.GetLoggerInstance();

        /// <summary>
        /// In the constructor assign the db provider and the ETL Job key to the member variables
        /// Those need to be known throughout the class.
        /// </summary>
        /// <param name="dbProvider">Provides access to data in the WH database</param>
        /// <param name="etlJobKey">The etlJobKey that identifies the WH ETL Job to do Transform for</param>
        public TransformChangeDetailGenAction(IDBMSProvider dbProvider, Int32 etlJobKey)
        {
            _dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }
        public void Transform(IDataReader sourceData, System.Data.DataTable[] result)
        {
            LookupDateKey dateKey = new LookupDateKey();
            LookupTimeKey timeKey = new LookupTimeKey();
            // A single lookup object is reused for every dimension of every row; each SetValue
            // replaces the previous value before LookupInt.
            LookupOrInsertDimKey dimLookupIns = new LookupOrInsertDimKey(null, _dbProvider, _etlJobKey);

            //Create Fact table...
            ObjectAuditFact recFact = new ObjectAuditFact();

            //...from schema of the WH import table result[2]:
            DataTable tableFact = recFact.CreateTableSchema(result[2]);
            // Loading is suspended until EndLoadData, which speeds bulk row inserts.
            tableFact.BeginLoadData();

            long timer = Environment.TickCount;
            Int32 totalTransformed = 0;
            while (sourceData.Read())
            {
                //Look up Date and Time dim keys for this record
                DateTime dtActionTimestamp = _dbUtil.GetDateOrDef(sourceData["action_datetime"]);
                // Date and time keys both come from the same action timestamp, which falls back to
                // a default when it is missing.
                Int32 keyWhDateFact = dateKey.SetValue(dtActionTimestamp).LookupInt();
                Int32 keyWhTimeFact = timeKey.SetValue(dtActionTimestamp).LookupInt();

                //get the other facts:
                Int32 actionKey = _dbUtil.GetIntOrDef(sourceData["action_type"]);

                Int32 modKey, staKey, useKey, macKey;
                GetKeysForRecord( dtActionTimestamp, sourceData, dimLookupIns,
                                                    out modKey, out staKey, out useKey, out macKey);

                recFact = new ObjectAuditFact();
                // Batch, document and page keys are set to -1 because the object audit cannot be
                // tied to a capture item at the time of the action.
                recFact.BatchKey = -1; //we do not know the batch and doc at datetime of action and the object audit can have or not have a corresponding item in the KC db, so set to UNK
                recFact.DocKey = -1;
                recFact.PageKey = -1;
                recFact.EtlJobKey = _etlJobKey;
                recFact.DateKey = keyWhDateFact;
                recFact.MachineKey = macKey;
                recFact.ModKey = modKey;
                recFact.StationKey = staKey;
                recFact.UserKey = useKey;
                recFact.TimeKey = keyWhTimeFact;
                recFact.ObjectActionKey = actionKey;
                recFact.IsInteractive = _dbUtil.GetBoolOrDef(sourceData["is_interactive"]);
                recFact.SequenceNum = _dbUtil.GetIntOrDef(sourceData["sequence_num"]);
                recFact.MapNewDataRow(tableFact);

                // A progress message is written every 10,000 rows.
                if (++totalTransformed % 10000 == 0)
                {
                    _logger.LogInfo(this.GetType(), "Transformed {0} records ... ", totalTransformed.ToString());
                }


            }
            // Changes are accepted before EndLoadData so the rows are no longer marked as added.
            tableFact.AcceptChanges();
            tableFact.EndLoadData();
            // TickCount is in milliseconds, so dividing by 1000 gives whole seconds.
            _logger.LogInfo(this.GetType(), "Time " + (Environment.TickCount - timer) / 1000 +
                " seconds, Total transformed records = " + totalTransformed);

        }

        /// <summary>
        /// Get the keys for the record. Since the object that "knows" the Dim object from which we get the key,
        /// is the Fact object itself we make it implement the appropriate method that lets it return the keys that interest it.
        /// </summary>
        /// <param name="sourceData"></param>
        /// <returns></returns>
        private void GetKeysForRecord(DateTime actionDateTime, IDataReader sourceData, LookupOrInsertDimKey dimLookupIns, 
            out int moduleKey, out int stationKey, out int userKey, out int machineKey)
        {

            //Pass down to Dim object all values the Dim recs may need to be inserted.:
            //See if there is a corresponding Machine Dim
            machineKey = dimLookupIns.SetValue(new MachineDim
            {
                MachineName = _dbUtil.GetStringOrDef(sourceData["session_machine_name"]),
                EtlJobKey = _etlJobKey
            }).LookupInt();

            //See if there is a corresponding Module dimension...
            moduleKey = dimLookupIns.SetValue(new ModDim
            {
                ModId = _dbUtil.GetStringOrDef(sourceData["session_module_id"]),
                ModName = _dbUtil.GetStringOrDef(sourceData["session_module"]),
                ModType = _dbUtil.MOD_TYPE_STANDARD,
                DtLastChange = actionDateTime,
                EtlJobKey = _etlJobKey
            }.ComposeKey()).LookupInt();

            //See if there is a corresponding Station dimension...
            stationKey = dimLookupIns.SetValue(new StationDim
            {
                SiteId = _dbUtil.GetKeyOrDef(sourceData["session_site_id"]),
                SiteName = _dbUtil.GetStringOrDef(sourceData["session_site_name"]),
                StationName = _dbUtil.GetStringOrDef(sourceData["session_station_id"]),
                DtLastChange = actionDateTime,
                EtlJobKey = _etlJobKey
            }.ComposeKey()).LookupInt();

            //See if there is a corresponding User Dim
            userKey = dimLookupIns.SetValue(new UserDim
            {
                UserLogonName = _dbUtil.GetStringOrDef(sourceData["session_kc_user"]),
                UserFullname = _dbUtil.GetStringOrDef(sourceData["session_kc_user_fullname"]),
                DtLastChange = actionDateTime,
                EtlJobKey = _etlJobKey
            }).LookupInt();

        }


    }
}
