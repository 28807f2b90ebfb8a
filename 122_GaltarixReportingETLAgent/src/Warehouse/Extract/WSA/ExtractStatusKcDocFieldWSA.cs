using System.Data;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract.WSA
{
    /// <summary>
    /// Exposes a mapped DataTable of field status records through a reader ordered by
    /// session_end_datetime, as the database extract orders them.
    /// </summary>
    class ExtractStatusKcDocFieldWSA : IExtractDataTask
    {
        IDataReader _reader;

        DataTable _mappedData;

        ILogger _logger = LogRegistry.GetLoggerInstance();

        public ExtractStatusKcDocFieldWSA(DataTable mappedData)
        {
            this._mappedData = mappedData;
        }

        public IDataReader ExecuteReader()
        {
            _logger.LogDebug(this.GetType(), "Extracting data ...");
            return _reader;
        }

        /// <summary>
        /// Works once: the table is released after the reader is built, so a second call returns 0.
        /// </summary>
        public int ExecuteInt()
        {
            if (_mappedData == null)
                return 0;

            _reader = new WSADataReader(_mappedData, "session_end_datetime");
            
            _mappedData = null;

            return _reader.RecordsAffected;
        }

        public void SetEtlJobKey(int etlJobKey)
        {
        }
    }
}
