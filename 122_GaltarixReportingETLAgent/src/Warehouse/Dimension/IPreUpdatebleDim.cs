/*
 * For one dimension, supplies the staging query and warehouse merge query for an ETL job key, an
 * in-memory table filled from a ReceiveWSADataTask, and source column names with their mappings.
 */
using System.Collections.Generic;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    interface IPreUpdatebleDim
    {
        string GetStagingQuery(int etlJobKey);
        string GetMergeQuery(IDBMSProvider whProvider, int etlJobKey);
        DataTable  GetMemoryTable(Galtarix.Reporting.ETLAgent.Staging.ReceiveWSADataTask wsaTask);
        string[]   GetSourceColumnNames();
        Dictionary<string, string> GetColumnMappings();
    }
}
