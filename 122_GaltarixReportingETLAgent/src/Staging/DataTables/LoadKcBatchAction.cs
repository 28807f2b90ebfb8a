/*
 * Loads a batch of action rows into staging. LoadData bulk-copies the DataTable into a
 * provider-named temp table. UpdateData then inserts every row from that temp table into the table
 * named by the DataTable. LoadData fills the temp table that UpdateData reads, so the two must be
 * called in that order with the same table name.
 */
using System;
using Galtarix.Reporting.ETLAgent.Logging;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    internal class LoadKcBatchAction : ILoadDataTask
    {

        public int LoadData(IDBMSProvider dataProvider, DataTable table)
        {
            String tmpTableName = dataProvider.GetTempTableName(table.TableName);
        
            dataProvider.CreateTempTable(tmpTableName, table);
            dataProvider.ExecuteBulkCopyTask(tmpTableName, table);

            // Returns the number of rows in the DataTable, which is what was handed to the bulk
            // copy, not a count reported by the database.
            return table.Rows.Count;
        }

        public int UpdateData(IDBMSProvider dataProvider, DataTable table, String parentTable)
        {
            String tmpTableName = dataProvider.GetTempTableName(table.TableName);
            String tableName = table.TableName;
            int affectedRows = 0;

            String pkColumn = String.Empty;
            String pkValue = String.Empty;

            // Both strings name the same column, so key values are copied from the temp table
            // unchanged on every provider and no sequence is involved. For a table "t" both the
            // insert list and the select list start with "t_key,kc_batch_action_id", so the temp
            // table must have a t_key column for the select to resolve.
            pkColumn = table.TableName + "_key,";
            pkValue = table.TableName + "_key,";

            // The insert column list and the select list are matched by position and must stay in
            // the same order; a column added to one has to be added at the same place in the
            // other. {0} is the temp table, {1} the target table, and {2} and {3} are the key
            // prefixes. The result is the row count the provider reports for the insert.
            affectedRows = dataProvider.ExecuteNonQuery(
				String.Format(@"insert /*+ APPEND */into {1} ({2}kc_batch_action_id, etl_job_key, session_machine_name, session_event_type, session_module, session_module_id, session_kc_user, session_kc_user_fullname, session_station_id, session_batch_name, session_batch_descr, session_batch_priority, session_end_datetime, session_kc_batch_id, session_batch_class, session_batch_class_descr, session_site_name, session_site_id, ch_sum_ch_form_types_num, ch_sum_docs_created_num, ch_sum_docs_deleted_num, ch_sum_docs_completed_num, ch_sum_pages_deleted_num, ch_sum_pages_replaced_num, ch_sum_pages_scanned_total_num, ch_tsf_docs_unclassfied_num, ch_tsf_batch_rule_fail_num, ch_tsf_batch_problems_num, ch_tsf_folder_rule_fail_num, ch_tsf_folder_problems_num, ch_tsf_doc_rule_fail_num, ch_tsf_doc_problems_num, ch_tsf_folders_merged_num, ch_tsf_folders_split_num, ch_tsf_folders_created_num, ch_tsf_folders_deleted_num, ch_tsf_sep_correct_split_num, ch_tsf_sep_wrong_split_num, ch_tsf_sep_missing_split_num, ch_tsf_conf_classes_ch_num, ch_tsf_sugg_classes_ch_num, ch_tsf_sugg_classes_ac_num, perf_sum_session_dur_sec, perf_tsf_time_class_sep_ms, session_start_time, perf_sum_key_strokes_num, status_batch_creation_time, status_batch_creation_user, status_batch_creation_station, status_batch_state, status_loose_pages_num, status_documents_num, status_pages_num, status_next_module, status_next_module_id, s_type_is_recognition, s_type_is_validation, s_type_is_classification, s_type_is_correction, s_type_is_docreview, s_type_is_attended) select {3}kc_batch_action_id, etl_job_key, session_machine_name, session_event_type, session_module, session_module_id, session_kc_user, session_kc_user_fullname, session_station_id, session_batch_name, session_batch_descr, session_batch_priority, session_end_datetime, session_kc_batch_id, session_batch_class, session_batch_class_descr, session_site_name, session_site_id, ch_sum_ch_form_types_num, ch_sum_docs_created_num, ch_sum_docs_deleted_num, ch_sum_docs_completed_num, ch_sum_pages_deleted_num, ch_sum_pages_replaced_num, ch_sum_pages_scanned_total_num, ch_tsf_docs_unclassfied_num, ch_tsf_batch_rule_fail_num, ch_tsf_batch_problems_num, ch_tsf_folder_rule_fail_num, ch_tsf_folder_problems_num, ch_tsf_doc_rule_fail_num, ch_tsf_doc_problems_num, ch_tsf_folders_merged_num, ch_tsf_folders_split_num, ch_tsf_folders_created_num, ch_tsf_folders_deleted_num, ch_tsf_sep_correct_split_num, ch_tsf_sep_wrong_split_num, ch_tsf_sep_missing_split_num, ch_tsf_conf_classes_ch_num, ch_tsf_sugg_classes_ch_num, ch_tsf_sugg_classes_ac_num, perf_sum_session_dur_sec, perf_tsf_time_class_sep_ms, session_start_time, perf_sum_key_strokes_num, status_batch_creation_time, status_batch_creation_user, status_batch_creation_station, status_batch_state, status_loose_pages_num, status_documents_num, status_pages_num, status_next_module, status_next_module_id, s_type_is_recognition, s_type_is_validation, s_type_is_classification, s_type_is_correction, s_type_is_docreview, s_type_is_attended from {0}", 
					tmpTableName, table.TableName, pkColumn, pkValue));

            return affectedRows;
        }
    }
}
