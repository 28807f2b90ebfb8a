/*
 * Copies one IStatusKcDocField object into a new row of a staging DataTable, one column per
 * property, for use through IMapDataTask. Each value passes through a DBDataUtil ...OrDef helper
 * chosen by the kind of column: key, string, int or bool.
 */
using System.Data;
using System.Data.SqlClient;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    class MapStatusKcDocField : IMapDataTask
    {
        IStatusKcDocField _o;
        IUtil              _util;
        DBDataUtil         _dataUtil = new DBDataUtil();

        public MapStatusKcDocField(IStatusKcDocField o, IUtil util)
        {
            _o = o;
            _util = util;
        }

        public object GetObject()
        {
            // MapDataTaskInvoker dumps this object when mapping fails.
            return _o;
        }

        public DataRow MapDataRow(ref DataTable table)
        {
            DataRow row = table.NewRow();
            // The row is added before its columns are set. If one assignment throws, the partly
            // filled row stays in the table and the exception reaches MapDataTaskInvoker.
            table.Rows.Add(row);

            // Every column name used here must exist in the table's schema; an unknown name makes
            // the DataRow indexer throw ArgumentException.
            row["status_kc_doc_field_key"]   = _dataUtil.GetKeyOrDef(_o.StatusKcDocFieldKey);
            row["status_kc_doc_key"]         = _dataUtil.GetKeyOrDef(_o.StatusKcDocKey);
            row["parent_alt_key"]            = _dataUtil.GetStringOrDef(_o.ParentAltKey);
            row["field_name"]                = _dataUtil.GetStringOrDef(_o.FieldName);
            row["field_value"]               = _dataUtil.GetStringOrDef(_o.FieldValue);
            row["row_num"]                   = _dataUtil.GetIntOrDef(_o.RowNum);
            row["recog_conf_perc"]           = _dataUtil.GetIntOrDef(_o.RecogConfPerc);
            row["conf_char_num"]             = _dataUtil.GetIntOrDef(_o.ConfCharNum);
            row["tsf_corr_conf_char_num"]    = _dataUtil.GetIntOrDef(_o.TsfCorrConfCharNum);
            row["tsf_corr_inconf_char_num"]  = _dataUtil.GetIntOrDef(_o.TsfCorrInconfCharNum);
            row["tsf_incorr_conf_char_num"]  = _dataUtil.GetIntOrDef(_o.TsfIncorrConfCharNum);
            row["tsf_incorr_inconf_char_num"]= _dataUtil.GetIntOrDef(_o.TsfIncorrInconfCharNum);
            row["tsf_is_orig_valid"]         = _dataUtil.GetBoolOrDef(_o.TsfIsOrigValid);
            row["tsf_is_changed"]            = _dataUtil.GetBoolOrDef(_o.TsfIsChanged);
            row["key_strokes_num"]           = _dataUtil.GetIntOrDef(_o.KeyStrokesNum);

            // The returned row is already part of table.
            return row;
        }
    }
}
