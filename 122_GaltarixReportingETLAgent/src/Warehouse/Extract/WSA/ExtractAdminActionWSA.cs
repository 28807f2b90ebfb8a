/*
 * Wraps a prepared DataTable of admin actions in a WSADataReader keyed on action_datetime and
 * hands it out through ExecuteReader; SetEtlJobKey has no effect.
 */
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract.WSA
{
    class ExtractAdminActionWSA : IExtractDataTask
    {
        IDataReader _reader;

        DataTable _mappedData;

        ILogger _logger = LogRegistry.GetLoggerInstance();

        public ExtractAdminActionWSA(DataTable mappedData)
        {
            this._mappedData = mappedData;
        }

        public IDataReader ExecuteReader()
        {
            return _reader;
        }
        
        public int ExecuteInt()
        {
            if (_mappedData == null)
                return 0;
 
            _reader = new WSADataReader(_mappedData, "action_datetime");

            // Dropping the table makes later calls return 0 and keep the first reader;
            // ExecuteReader returns null until the first call.
            _mappedData = null;

            return _reader.RecordsAffected;
        }


        public void SetEtlJobKey(int etlJobKey)
        {
        }
    }
}
