/*
 * Turns one IAdminAction DTO into a row of an admin-action DataTable. MapDataRow adds a new row to
 * the caller's table and then fills one column per DTO property. Each value passes through the
 * DBDataUtil helper for its column kind, or through IUtil.GetDBValidDate for the action time.
 * GetObject hands back the wrapped DTO for the caller's later use.
 */
using System.Data;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    internal class MapAdminAction : IMapDataTask
    {
        private IAdminAction _o;
        private IUtil _util;
        private DBDataUtil _dataUtil = new DBDataUtil();

        /// <summary>
        /// The DTO and the date helper are kept for MapDataRow; each instance maps only this one
        /// DTO.
        /// </summary>
        public MapAdminAction(IAdminAction o, IUtil util)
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
            // The row is added to the table before its columns are set. If a column name is
            // missing from the table's schema, the assignment throws and the partly filled row
            // stays in the table.
            table.Rows.Add(row);

            row["admin_action_key"] = _dataUtil.GetKeyOrDef(_o.AdminActionKey);
            row["admin_action_id"] = _dataUtil.GetStringOrDef(_o.AdminActionId);
            row["etl_job_key"] = _dataUtil.GetKeyOrDef(_o.EtlJobKey);

            row["action_id"] = _dataUtil.GetIntOrDef(_o.ActionId);
            row["action_type_id"] = _dataUtil.GetIntOrDef(_o.ActionTypeId);

            row["action_mod_name"] = _dataUtil.GetStringOrDef(_o.ActionModName);
            row["action_mod_id"] = _dataUtil.GetStringOrDef(_o.ActionModId);
            row["action_user"] = _dataUtil.GetStringOrDef(_o.ActionUser);
            row["action_user_fullname"] = _dataUtil.GetStringOrDef(_o.ActionUserFullname);
            row["action_station_id"] = _dataUtil.GetStringOrDef(_o.ActionStationId);
            row["action_machine_name"] = _dataUtil.GetStringOrDef(_o.ActionMachineName);
            row["action_site_id"] = _dataUtil.GetIntOrDef(_o.ActionSiteId);
            row["action_site_name"] = _dataUtil.GetStringOrDef(_o.ActionSiteName);
            // Only the date is converted through IUtil rather than DBDataUtil.
            row["action_datetime"] = _util.GetDBValidDate(_o.ActionDatetime);
            row["context_id"] = _dataUtil.GetIntOrDef(_o.ContextId);
            row["sequence_num"] = _dataUtil.GetIntOrDef(_o.SequenceNum);

            // The five parameter groups p1 to p5 each map a type, a value and a version in the
            // same way.
            row["p1_type"] = _dataUtil.GetIntOrDef(_o.P1Type);
            row["p1_value"] = _dataUtil.GetStringOrDef(_o.P1Value);
            row["p1_version"] = _dataUtil.GetStringOrDef(_o.P1Version);

            row["p2_type"] = _dataUtil.GetIntOrDef(_o.P2Type);
            row["p2_value"] = _dataUtil.GetStringOrDef(_o.P2Value);
            row["p2_version"] = _dataUtil.GetStringOrDef(_o.P2Version);

            row["p3_type"] = _dataUtil.GetIntOrDef(_o.P3Type);
            row["p3_value"] = _dataUtil.GetStringOrDef(_o.P3Value);
            row["p3_version"] = _dataUtil.GetStringOrDef(_o.P3Version);

            row["p4_type"] = _dataUtil.GetIntOrDef(_o.P4Type);
            row["p4_value"] = _dataUtil.GetStringOrDef(_o.P4Value);
            row["p4_version"] = _dataUtil.GetStringOrDef(_o.P4Version);

            row["p5_type"] = _dataUtil.GetIntOrDef(_o.P5Type);
            row["p5_value"] = _dataUtil.GetStringOrDef(_o.P5Value);
            row["p5_version"] = _dataUtil.GetStringOrDef(_o.P5Version);

            return row;
        }
    }
}
