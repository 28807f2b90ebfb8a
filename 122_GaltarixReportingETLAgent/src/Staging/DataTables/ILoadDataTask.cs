/*
 * Two-step staging load: in the implementations shown, LoadData bulk-copies the DataTable into a
 * temp table and UpdateData inserts from that temp table into the real one.
 */
using System.Data;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    interface ILoadDataTask
    {
        int LoadData(Galtarix.Reporting.ETLAgent.DataAccess.IDBMSProvider dataProvider, DataTable table);
        int UpdateData(Galtarix.Reporting.ETLAgent.DataAccess.IDBMSProvider dataProvider, DataTable table, string parentTable);
    }
}
