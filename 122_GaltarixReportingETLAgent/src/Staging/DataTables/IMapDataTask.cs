/*
 * Turns one source object into a new row of a DataTable and hands the object back for error dumps.
 */
using System.Data;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    interface IMapDataTask
    {
        DataRow  MapDataRow(ref DataTable table);
        object GetObject();
    }
}
