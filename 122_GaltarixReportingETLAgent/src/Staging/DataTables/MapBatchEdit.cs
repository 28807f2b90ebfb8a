/*
 * Turns one batch edit DTO into a staging row. The constructor keeps the DTO and a date helper.
 * MapDataRow appends a new row to the given table and copies each property into its column, and
 * GetObject hands the DTO back to the caller.
 */
using System.Data;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    /// <summary>
    /// Maps one batch edit session record onto a new staging row.
    /// </summary>
    internal class MapBatchEdit : IMapDataTask
    {
        /// <summary>
        /// Supplies the helper for every column except the date, with one helper chosen per column
        /// kind: keys, strings and ints.
        /// </summary>
        private DBDataUtil _dataUtil = new DBDataUtil();

        private IBatchEdit _o;
        private IUtil _util;

        public MapBatchEdit(IBatchEdit o, IUtil util)
        {
            _o = o;
            _util = util;
        }

        public object GetObject()
        {
            return _o;
        }

        /// <summary>
        /// The table is only added to and never replaced, despite the ref parameter.
        /// </summary>
        public DataRow MapDataRow(ref DataTable table)
        {
            // The row joins the table before any value is set. A column name the table lacks
            // therefore throws and leaves an empty or partly filled row behind.
            DataRow row = table.NewRow();
            table.Rows.Add(row);

            row["batch_edit_key"] = _dataUtil.GetKeyOrDef(_o.BatchEditKey);
            row["batch_edit_id"] = _dataUtil.GetStringOrDef(_o.BatchEditId);
            row["etl_job_status"] = _dataUtil.GetIntOrDef(_o.EtlJobStatus);
            row["etl_job_key"] = _dataUtil.GetKeyOrDef(_o.EtlJobKey);
            row["session_product_id"] = _dataUtil.GetIntOrDef(_o.SessionProductId);
            row["session_machine_name"] = _dataUtil.GetStringOrDef(_o.SessionMachineName);
            row["session_module"] = _dataUtil.GetStringOrDef(_o.SessionModule);
            row["session_module_id"] = _dataUtil.GetStringOrDef(_o.SessionModuleId);
            row["session_kc_user"] = _dataUtil.GetStringOrDef(_o.SessionKcUser);
            row["session_kc_user_fullname"] = _dataUtil.GetStringOrDef(_o.SessionKcUserFullname);
            row["session_user_type"] = _dataUtil.GetIntOrDef(_o.SessionUserType);
            row["session_station_id"] = _dataUtil.GetStringOrDef(_o.SessionStationId);
            row["session_batch_name"] = _dataUtil.GetStringOrDef(_o.SessionBatchName);
            row["session_batch_descr"] = _dataUtil.GetStringOrDef(_o.SessionBatchDescr);
            row["session_batch_priority"] = _dataUtil.GetIntOrDef(_o.SessionBatchPriority);
            row["session_kc_batch_id"] = _dataUtil.GetStringOrDef(_o.SessionKcBatchId);
            row["session_batch_class"] = _dataUtil.GetStringOrDef(_o.SessionBatchClass);
            row["session_batch_class_descr"] = _dataUtil.GetStringOrDef(_o.SessionBatchClassDescr);
            row["session_site_name"] = _dataUtil.GetStringOrDef(_o.SessionSiteName);
            row["session_site_id"] = _dataUtil.GetIntOrDef(_o.SessionSiteId);
            // The date is the one value that goes through the injected IUtil rather than
            // DBDataUtil.
            row["action_datetime"] = _util.GetDBValidDate(_o.ActionDatetime);

            return row;
        }
    }
}
