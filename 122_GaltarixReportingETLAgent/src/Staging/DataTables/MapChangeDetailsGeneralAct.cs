/*
 * Maps one general change-action DTO onto a row appended to the given table, in the same way as
 * the other map tasks. GetObject returns the DTO the mapper was built with.
 */
using System.Data;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    /// <summary>
    /// Maps one general change record onto a new staging row.
    /// </summary>
    internal class MapChangeDetailsGeneralAct : IMapDataTask
    {
        private DBDataUtil _dataUtil = new DBDataUtil();

        private IChangeDetailsGeneralAct _o;
        private IUtil _util;

        public MapChangeDetailsGeneralAct(IChangeDetailsGeneralAct o, IUtil util)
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
            // The row is added first and then filled, so an unknown column name leaves a partly
            // filled row in the table.
            DataRow row = table.NewRow();
            table.Rows.Add(row);

            row["change_details_general_act_key"] = _dataUtil.GetKeyOrDef(_o.ChangeDetailsGeneralActKey);
            row["batch_edit_key"] = _dataUtil.GetKeyOrDef(_o.BatchEditKey);
            row["parent_alt_key"] = _dataUtil.GetStringOrDef(_o.ParentAltKey);
            row["action_type"] = _dataUtil.GetIntOrDef(_o.ActionType);
            row["is_interactive"] = _dataUtil.GetBoolOrDef(_o.IsInteractive);
            // Only the date column uses the injected IUtil, while is_interactive goes through
            // GetBoolOrDef.
            row["action_datetime"] = _util.GetDBValidDate(_o.ActionDatetime);
            row["sequence_num"] = _dataUtil.GetIntOrDef(_o.SequenceNum);
            row["comments"] = _dataUtil.GetStringOrDef(_o.Comments);

            return row;
        }
    }
}
