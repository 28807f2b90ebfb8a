/*
 * Exposes an already mapped DataTable as an IDataReader. ExecuteInt must run first: it wraps the
 * table in a WSADataReader with "action_datetime", drops the table reference, and returns the
 * reader's RecordsAffected. Later calls return 0. ExecuteReader returns that reader, or null
 * before ExecuteInt.
 */
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract.WSA
{
    internal class ExtractChangeDetailPageActionWSA : IExtractDataTask
    {
        private IDataReader _reader;
        private DataTable _mappedData;

        private readonly ILogger _logger = LogRegistry.GetLoggerInstance();

        public ExtractChangeDetailPageActionWSA(DataTable mappedData)
        {
            _mappedData = mappedData;
        }

        #region IExtractDataTask Members

        public IDataReader ExecuteReader()
        {
            _logger.LogDebug(GetType(), "Extracting data ...");
            return _reader;
        }
        public int ExecuteInt()
        {
            if (_mappedData == null) return 0;

            _reader = new WSADataReader(_mappedData, "action_datetime");
            _mappedData = null;
            return _reader.RecordsAffected;
        }
        /// <summary>
        /// This task ignores the ETL job key.
        /// </summary>
        public void SetEtlJobKey(int etlJobKey) { }

        #endregion
    }
}
