/*
 * Wraps one workstation object and copies its values into a new row of the given table. Keys and
 * strings pass through DBDataUtil, and the call date passes through IUtil.
 */
using System.Data;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    class MapWorkstation : IMapDataTask
    {
        private IWorkstation _o;
        private IUtil _util;
        private DBDataUtil _dataUtil = new DBDataUtil();

        public MapWorkstation(IWorkstation o, IUtil util)
        {
            this._o = o;
            this._util = util;
        }

        public object GetObject()
        {
            return this._o;
        }

        public DataRow MapDataRow(ref DataTable table)
        {
            // The row is added to the table before its columns are filled, so it is already part
            // of the table even if a conversion below throws.
            DataRow newRow = table.NewRow();
            table.Rows.Add(newRow);
            newRow["workstation_key"] = _dataUtil.GetKeyOrDef(_o.WorkstationKey);
            newRow["machine_name"] = _dataUtil.GetStringOrDef(_o.MachineName);
            newRow["site_name"] = _dataUtil.GetStringOrDef(_o.SiteName);
            newRow["call_date"] = _util.GetDBValidDate(_o.CallDate);
            newRow["call_info"] = _dataUtil.GetStringOrDef(_o.CallInfo);
            return newRow;
        }
    }
}
