/*
 * Wraps one change-details folder action and turns it into a staging DataTable row. MapDataRow
 * adds a new row to the table and fills each column through the DBDataUtil default helpers. The
 * action date is passed through IUtil.GetDBValidDate. GetObject returns the wrapped source object.
 */
using System;
using System.Data;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    class MapChangeDetailsFolderAct : IMapDataTask
    {
        readonly IChangeDetailsFolderAct _o;
        readonly DBDataUtil _dataUtil = new DBDataUtil();
        readonly IUtil _util;

        public MapChangeDetailsFolderAct(IChangeDetailsFolderAct o, IUtil util)
        {
            _o = o;
            _util = util;
        }

        public Object GetObject()
        {
            return _o;
        }

        /// <summary>
        /// The row is attached to the table before its columns are set. The table must already have
        /// all eight columns named here, or the DataRow indexer throws.
        /// </summary>
        public DataRow MapDataRow(ref DataTable table)
        {
            DataRow rv = table.NewRow();
            table.Rows.Add(rv);
            rv["change_details_folder_act_key"]=_dataUtil.GetKeyOrDef(_o.ChangeDetailsFolderActKey);
            rv["batch_edit_key"]=_dataUtil.GetKeyOrDef(_o.BatchEditKey);
            rv["parent_alt_key"]=_dataUtil.GetStringOrDef(_o.ParentAltKey);
            rv["folder_id"]=_dataUtil.GetStringOrDef(_o.FolderId);
            rv["action_type"]=_dataUtil.GetIntOrDef(_o.ActionType);
            rv["is_interactive"]=_dataUtil.GetBoolOrDef(_o.IsInteractive);
            rv["action_datetime"]=_util.GetDBValidDate(_o.ActionDatetime);
            rv["sequence_num"] = _dataUtil.GetIntOrDef(_o.SequenceNum);
            return rv;
        }
    }
}
