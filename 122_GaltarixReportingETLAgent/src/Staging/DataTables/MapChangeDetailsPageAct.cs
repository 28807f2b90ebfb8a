/*
 * Copies one change-details page action into a new staging DataTable row. MapDataRow appends the
 * row and fills it from the wrapped object: keys, page and document ids, action type,
 * interactivity and sequence go through DBDataUtil, and the timestamp goes through
 * IUtil.GetDBValidDate. GetObject returns that same source object.
 */
using System.Data;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    internal class MapChangeDetailsPageAct : IMapDataTask
    {
        private DBDataUtil _dataUtil = new DBDataUtil();

        private IChangeDetailsPageAct _o;
        private IUtil _util;

        public MapChangeDetailsPageAct(IChangeDetailsPageAct o, IUtil util)
        {
            _o = o;
            _util = util;
        }

        public object GetObject()
        {
            return _o;
        }

        /// <summary>
        /// Adds exactly one row per call, and every column named below must already exist in the
        /// table. The row joins the table before any value is written.
        /// </summary>
        public DataRow MapDataRow(ref DataTable table)
        {
            DataRow row = table.NewRow();
            table.Rows.Add(row);

            row["change_details_page_act_key"] = _dataUtil.GetKeyOrDef(_o.ChangeDetailsPageActKey);
            row["batch_edit_key"] = _dataUtil.GetKeyOrDef(_o.BatchEditKey);
            row["parent_alt_key"] = _dataUtil.GetStringOrDef(_o.ParentAltKey);
            row["page_id"] = _dataUtil.GetStringOrDef(_o.PageId);
            row["other_page_id"] = _dataUtil.GetStringOrDef(_o.OtherPageId);
            row["doc_id"] = _dataUtil.GetStringOrDef(_o.DocId);
            row["action_type"] = _dataUtil.GetIntOrDef(_o.ActionType);
            // Unlike the other fields, the timestamp uses the injected IUtil rather than the local
            // DBDataUtil.
            row["action_datetime"] = _util.GetDBValidDate(_o.ActionDatetime);
            row["is_interactive"] = _dataUtil.GetBoolOrDef(_o.IsInteractive);
            row["reject_note"] = _dataUtil.GetStringOrDef(_o.RejectNote);
            row["sequence_num"] = _dataUtil.GetIntOrDef(_o.SequenceNum);

            return row;
        }
    }
}
