/*
 * Runs an extract for a job key set beforehand, returning either a data reader or a single int.
 */
using System.Data;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Extract
{
    interface IExtractDataTask
    {
        IDataReader     ExecuteReader();
        int             ExecuteInt();
        void            SetEtlJobKey(int etlJobKey);
    }
}
