/*
 * Maps one folder object into a new staging DataTable row. MapDataRow appends the row and fills
 * five columns: the two keys pass through GetKeyOrDef and the other three through GetStringOrDef.
 * GetObject returns the wrapped folder.
 */
using System.Data;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    internal class MapFolder : IMapDataTask
    {
        private DBDataUtil _dataUtil = new DBDataUtil();

        private IFolder _o;
        private IUtil _util;

        public MapFolder(IFolder o, IUtil util)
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
            // The row is added before its values are set, so a failing conversion leaves a partly
            // filled row in the table.
            table.Rows.Add(row);

            row["folder_key"] = _dataUtil.GetKeyOrDef(_o.FolderKey);
            row["kc_batch_action_key"] = _dataUtil.GetKeyOrDef(_o.KcBatchActionKey);
            row["parent_alt_key"] = _dataUtil.GetStringOrDef(_o.ParentAltKey);
            row["folder_id"] = _dataUtil.GetStringOrDef(_o.FolderId);
            row["folder_name"] = _dataUtil.GetStringOrDef(_o.FolderName);

            return row;
        }
    }
}
