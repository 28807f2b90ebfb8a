/*
 * Fills the group value dimension from staging. A staging query collects the distinct group values
 * of pending batch actions, the in-memory table and column mappings show where those values come
 * from and how their columns are renamed, and a merge adds only values the dimension lacks. Table,
 * key and name column names come from the base class.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Staging;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    class GroupValueDim : GroupValueDimBase, IPreUpdatebleDim
    {
        /// <summary>
        /// {0} becomes the key column and {1} the job key. With etlJobKey 7, every row carries -1
        /// as its key and 7 as etl_job_key. Only batch actions whose etl_job_status is 1 are read,
        /// and distinct drops repeated group values.
        /// </summary>
        public string GetStagingQuery(int etlJobKey)
        {
            StringBuilder sql = new StringBuilder();
            sql.Append("select distinct -1 as {0}, class_tsf_group_value, {1} as etl_job_key from kc_batch_action, status_kc_doc ");
            sql.Append("where kc_batch_action.kc_batch_action_key = status_kc_doc.kc_batch_action_key ");
            sql.Append("and etl_job_status = 1");
            return String.Format(sql.ToString(), GetKeyColumnName(), etlJobKey);
        }

        /// <summary>
        /// Reads distinct name values from the warehouse provider's temp table for this dimension
        /// and inserts only those with no matching row, stamping them with etlJobKey. There is no
        /// "when matched" branch, so existing rows are left unchanged.
        /// </summary>
        public string GetMergeQuery(IDBMSProvider whProvider, int etlJobKey)
        {
            StringBuilder sql = new StringBuilder();
            sql.Append("merge into {0} ");
            sql.Append("using (select distinct {1} from {2}) new ");
            sql.Append("on ({0}.{1} = new.{1}) ");
            sql.Append("when not matched then insert ");
            sql.Append("({1}, etl_job_key) ");
            sql.Append("values ");
            sql.Append("(new.{1}, {3}) ");

            return string.Format(sql.ToString(), GetTableName(), GetNameColumnName(), whProvider.GetTempTableName(GetTableName()), etlJobKey);
        }

        public DataTable GetMemoryTable(ReceiveWSADataTask wsaTask)
        {
            return wsaTask.t_status_kc_doc;
        }

        /// <summary>
        /// The same three columns, in the same order, that GetStagingQuery selects.
        /// </summary>
        public string[] GetSourceColumnNames()
        {
            return new string[] { GetKeyColumnName(), "class_tsf_group_value","etl_job_key" };
        }
        /// <summary>
        /// Maps staging columns to warehouse columns. class_tsf_group_value is the only one
        /// renamed, to group_value.
        /// </summary>
        public Dictionary<string, string> GetColumnMappings()
        {
            Dictionary<string, string> rv = new Dictionary<string, string>();
            rv[GetKeyColumnName()] = GetKeyColumnName();
            rv["class_tsf_group_value"] = "group_value";
            rv["etl_job_key"] = "etl_job_key";
            return rv;
        }
    }
}
