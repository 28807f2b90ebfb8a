/*
 * Copies one change-details document action into a new staging DataTable row. The constructor
 * stores the source object and a date helper. MapDataRow appends a row and fills each column from
 * the matching property: DBDataUtil converts the keys, strings, ints and bool, and
 * IUtil.GetDBValidDate converts the action timestamp. GetObject returns the wrapped source object.
 */
using System.Data;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    internal class MapChangeDetailsDocAct : IMapDataTask
    {
        private DBDataUtil _dataUtil = new DBDataUtil();

        private IChangeDetailsDocAct _o;
        private IUtil _util;

        public MapChangeDetailsDocAct(IChangeDetailsDocAct o, IUtil util)
        {
            _o = o;
            _util = util;
        }

        public object GetObject()
        {
            return _o;
        }

        /// <summary>
        /// Each call appends one row. The table must already contain every column named below, or
        /// the DataRow indexer throws ArgumentException.
        /// </summary>
        public DataRow MapDataRow(ref DataTable table)
        {
            DataRow row = table.NewRow();
            // The row is attached before it is filled, so it stays in table.Rows even if a later
            // conversion throws.
            table.Rows.Add(row);

            row["change_details_doc_act_key"] = _dataUtil.GetKeyOrDef(_o.ChangeDetailsDocActKey);
            row["batch_edit_key"] = _dataUtil.GetKeyOrDef(_o.BatchEditKey);
            row["parent_alt_key"] = _dataUtil.GetStringOrDef(_o.ParentAltKey);
            row["doc_id"] = _dataUtil.GetStringOrDef(_o.DocId);
            row["action_type"] = _dataUtil.GetIntOrDef(_o.ActionType);
            row["action_datetime"] = _util.GetDBValidDate(_o.ActionDatetime);
            row["other_doc_id"] = _dataUtil.GetStringOrDef(_o.OtherDocId);
            row["export_connector"] = _dataUtil.GetStringOrDef(_o.ExportConnector);
            row["export_doc_id"] = _dataUtil.GetStringOrDef(_o.ExportDocId);
            row["is_interactive"] = _dataUtil.GetBoolOrDef(_o.IsInteractive);
            row["reject_note"] = _dataUtil.GetStringOrDef(_o.RejectNote);
            row["sequence_num"] = _dataUtil.GetIntOrDef(_o.SequenceNum);

            return row;
        }
    }
}
