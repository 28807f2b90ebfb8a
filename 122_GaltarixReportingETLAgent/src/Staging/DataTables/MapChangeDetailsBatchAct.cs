/*
 * Copies one change-details batch action into a new row of a caller-supplied table, converting
 * each value through the DBDataUtil and IUtil helpers before storing it.
 */
using System.Data;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    /// <summary>
    /// Maps batch data item to a data table.
    /// </summary>
    internal class MapChangeDetailsBatchAct : IMapDataTask
    {
        private readonly IChangeDetailsBatchAct _o;
        private readonly IUtil _util;
        private readonly DBDataUtil _dataUtil = new DBDataUtil();

        public MapChangeDetailsBatchAct(IChangeDetailsBatchAct o, IUtil util)
        {
            _o = o;
            _util = util;
        }

        public object GetObject()
        {
            return _o;
        }

        public DataRow MapDataRow(ref DataTable table)
        {
            DataRow row = table.NewRow();

            //never forget to add row to table!
            table.Rows.Add(row);

            row["change_details_batch_act_key"] = _dataUtil.GetKeyOrDef(_o.ChangeDetailsBatchActKey);
            row["batch_edit_key"] = _dataUtil.GetKeyOrDef(_o.BatchEditKey);
            row["parent_alt_key"] = _dataUtil.GetStringOrDef(_o.ParentAltKey);
            row["action_type"] = _dataUtil.GetIntOrDef(_o.ActionType);
            row["is_interactive"] = _dataUtil.GetBoolOrDef(_o.IsInteractive);
            // Only the date goes through IUtil; all other columns use DBDataUtil.
            row["action_datetime"] = _util.GetDBValidDate(_o.ActionDatetime);
            row["sequence_num"] = _dataUtil.GetIntOrDef(_o.SequenceNum);

            return row;
        }

    }
}
