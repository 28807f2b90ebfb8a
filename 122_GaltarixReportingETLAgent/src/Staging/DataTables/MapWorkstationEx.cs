using System;
using System.Data;
using Galtarix.Reporting.Integration.DTO;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    /// <summary>
    /// Maps a workstation into a table that is keyed by machine name, merging repeats instead of
    /// adding a duplicate row.
    /// </summary>
    class MapWorkstationEx : IMapDataTask
    {
        /// <summary>
        /// The custom data object
        /// </summary>
        private IWorkstation _o;

        /// <summary>
        /// Utility object to use
        /// </summary>
        private IUtil _util;

        /// <summary>
        /// Utility object that is used to massage (quote, chop string ...) data items
        /// </summary>
        private DBDataUtil _dataUtil = new DBDataUtil();

        public MapWorkstationEx(IWorkstation o, IUtil util)
        {
            _o = o;
            _util = util;
        }

        public object GetObject()
        {
            return _o;
        }

        /// <summary>
        /// Map the data sturcture item to the added row of the Data Table
        /// It is assumed that element names of the data structure match the
        /// column names of the table.
        /// Specialized mapper classes get better control over the mapping.
        /// For example, column data could come from a different data structure
        /// property, new columns could be added based on data structure, rows could be dropped ...
        /// </summary>
        /// <param name="table"></param>
        public DataRow MapDataRow(ref DataTable table)
        {
            // Find needs the table to have a primary key; the lookup uses the machine name, with
            // the same null handling used when the row is written.
            DataRow row = table.Rows.Find(_dataUtil.GetStringOrDef(_o.MachineName));
            if (row != null)
            {
                // An existing row is overwritten only when this call date is strictly later, so
                // the most recent call wins and ties keep the first row.
                if (_util.GetDBValidDate(_o.CallDate) > _util.GetDBValidDate(Convert.ToDateTime(row["call_date"])))
                {
                    row["workstation_key"] = _dataUtil.GetKeyOrDef(_o.WorkstationKey);
                    row["site_name"] = (_dataUtil.GetStringOrDef(_o.SiteName));
                    row["call_date"] = (_util.GetDBValidDate(_o.CallDate));
                    row["call_info"] = (_dataUtil.GetStringOrDef(_o.CallInfo));
                }
                return row;
            }
            else
            {
                // No row exists for this machine yet, so the plain mapper adds a new one.
                IMapDataTask m = new MapWorkstation(_o, _util);
                return m.MapDataRow(ref table);
            }
        }
    }
}
