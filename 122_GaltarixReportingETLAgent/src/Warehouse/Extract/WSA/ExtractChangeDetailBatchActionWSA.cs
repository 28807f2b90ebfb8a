/*
 * Turns a mapped DataTable into a WSADataReader keyed on action_datetime. ExecuteInt has to run
 * first: it builds the reader, drops the table and returns the reader's RecordsAffected, while
 * ExecuteReader only logs and hands back that reader, which is null until then.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using System.Data;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract.WSA
{
    internal class ExtractChangeDetailBatchActionWSA : IExtractDataTask
    {
        ILogger _logger = LogRegistry.GetLoggerInstance();
        private IDataReader _reader;
        private DataTable _mappedData;

        public ExtractChangeDetailBatchActionWSA(DataTable mappedData)
        {
            _mappedData = mappedData;
        }

        public IDataReader ExecuteReader()
        {
            _logger.LogDebug(this.GetType(), "Extracting data ...");
            return _reader;
        }

        public int ExecuteInt()
        {
            if (_mappedData == null)
                return 0;

            _reader = new WSADataReader(_mappedData, "action_datetime");
            // With the table cleared, a second ExecuteInt call returns 0 and keeps the existing
            // reader.
            _mappedData = null;
            return _reader.RecordsAffected;
        }
        public void SetEtlJobKey(int etlJobKey)
        {

        }
    }

}
