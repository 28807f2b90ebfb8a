/*
 * Reads rows from a data reader and fills the given array of result DataTables.
 */
using System.Data;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform
{
    interface         ITransformDataTask2
    {
        void          Transform(IDataReader sourceData, DataTable[] result);
    }
}
