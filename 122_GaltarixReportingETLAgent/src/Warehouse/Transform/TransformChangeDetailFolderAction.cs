/*
 * Reads all records from a data reader and reports how many it read and how long that took.
 * Transform logs progress every 10000 records and a final total with the elapsed seconds. It
 * writes nothing into result.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform
{
    internal class TransformChangeDetailFolderAction : ITransformDataTask2
    {
        private int _etlJobKey = -1;
        private DataAccess.IDBMSProvider _dbProvider;
        private Util.DBDataUtil _dbUtil = new Util.DBDataUtil();
        private Logging.ILogger _logger = Logging.LogRegistry.GetLoggerInstance();        

        public TransformChangeDetailFolderAction(DataAccess.IDBMSProvider dbProvider, int etlJobKey)
        {
            _dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }

        public void Transform(System.Data.IDataReader sourceData, DataTable[] result)
        {
            List<DataTable> bulks = new List<DataTable>();
            Dictionary<string, string> siteImportSettings = new Dictionary<string, string>();

            long s = Environment.TickCount;
            int recordCounter = 0;

            // The reader is consumed to its end, so the caller cannot read these records from it
            // again.
            while (sourceData.Read())
            {
                // The counter is incremented before the check, so progress is logged at 10000,
                // 20000 and so on.
                if (++recordCounter % 10000 == 0)
                    _logger.LogInfo(GetType(), "Transformed {0} records ... ",recordCounter.ToString());                 
            }
            // Elapsed time is in milliseconds from Environment.TickCount, and integer division
            // turns 2500 ms into 2 seconds.
            _logger.LogInfo(GetType(), "Time " + (Environment.TickCount - s) / 1000 + " seconds, Total transformed records = " + recordCounter);
        }
    }
}
