using System.Collections.Generic;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.ETLAgent.Staging
{
    /// <summary>
    /// Reads the ids of the received batch actions, batch edits and admin actions as the single
    /// column existing_record_id, which is bulk-copied into existing_id_values to find the ids
    /// that staging already holds.
    /// </summary>
    internal class SessionIdReader : WSADataReader
    {
        public SessionIdReader(List<object> receivedData)
            : base(CreateTable(receivedData), null)
        {
        }

        private static DataTable CreateTable(List<object> receivedData)
        {
            DataTable ids = new DataTable("existing_id_values");
            ids.Columns.Add("existing_record_id", typeof(string));
            foreach (object obj in receivedData)
            {
                if (obj is IKcBatchAction)
                    ids.Rows.Add(((IKcBatchAction)obj).KcBatchActionId);
                else if (obj is IBatchEdit)
                    ids.Rows.Add(((IBatchEdit)obj).BatchEditId);
                else if (obj is IAdminAction)
                    ids.Rows.Add(((IAdminAction)obj).AdminActionId);
            }
            return ids;
        }
    }
}
