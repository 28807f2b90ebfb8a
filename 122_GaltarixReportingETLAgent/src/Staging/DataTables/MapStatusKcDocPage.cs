/*
 * Wraps one page status record and, through MapDataRow, appends a row to the given staging table
 * and fills its six columns, with -1 for a null key, an empty string for null text and 0 for a
 * null position.
 */
using System.Data;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    /// <summary>
    /// Maps one page status record onto a new staging row.
    /// </summary>
    internal class MapStatusKcDocPage : IMapDataTask
    {
        private DBDataUtil _dataUtil = new DBDataUtil();

        private IStatusKcDocPage _o;
        private IUtil _util;

        public MapStatusKcDocPage(IStatusKcDocPage o, IUtil util)
        {
            _o = o;
            _util = util;
        }

        /// <summary>
        /// Hands back the wrapped record as it was passed in.
        /// </summary>
        public object GetObject()
        {
            return _o;
        }

        public DataRow MapDataRow(ref DataTable table)
        {
            DataRow row = table.NewRow();
            // The row joins table.Rows before its columns are filled, so the returned row already
            // belongs to the table.
            table.Rows.Add(row);

            row["status_kc_doc_page_key"] = _dataUtil.GetKeyOrDef(_o.StatusKcDocPageKey);
            row["status_kc_doc_key"] = _dataUtil.GetKeyOrDef(_o.StatusKcDocKey);
            row["parent_alt_key"] = _dataUtil.GetStringOrDef(_o.ParentAltKey);
            row["page_id"] = _dataUtil.GetStringOrDef(_o.PageId);
            row["original_page_id"] = _dataUtil.GetStringOrDef(_o.OriginalPageId);
            row["in_doc_position"] = _dataUtil.GetIntOrDef(_o.InDocPosition);

            return row;
        }
    }
}
