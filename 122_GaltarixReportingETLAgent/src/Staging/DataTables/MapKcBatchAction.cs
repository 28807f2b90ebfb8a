/*
 * Copies one batch action DTO into a new row of a staging DataTable, one column per DTO property.
 * Keys, strings, integers and booleans go through DBDataUtil helpers that return a value or a
 * default, while the three date columns go through the injected IUtil.GetDBValidDate. MapDataRow
 * adds the row to the table before filling it and returns that row, and GetObject hands back the
 * wrapped DTO so a caller can pair each row with its source.
 */
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using System.Data;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    class MapKcBatchAction : IMapDataTask
    {
        /// <summary>
        /// The DTO whose properties fill the row; it is set once in the constructor and returned
        /// unchanged by GetObject.
        /// </summary>
        IKcBatchAction _o;
        IUtil _util;
        /// <summary>
        /// Created per mapper rather than injected like _util; it supplies the OrDef conversions
        /// used for every column except the dates.
        /// </summary>
        DBDataUtil _dataUtil = new DBDataUtil();

        public MapKcBatchAction(IKcBatchAction o, IUtil util)
        {
            this._o = o;
            this._util = util;
        }

        #region IMapDataTask Members

        public object GetObject()
        {
            return _o;
        }

        /// <summary>
        /// The table must already contain every column named below, because the DataRow string
        /// indexer throws ArgumentException for an unknown name. Since the row is added first, such
        /// a failure partway through leaves a partly filled row in the table. Each call appends
        /// another row, so calling it twice on one mapper stores the same DTO twice.
        /// </summary>
        public DataRow MapDataRow(ref DataTable table)
        {
            DataRow newRow = table.NewRow();
            // Attaching the row before any assignment means every value below is written to a row
            // that is already in table.Rows.
            table.Rows.Add(newRow);

            // Both key columns go through GetKeyOrDef rather than GetIntOrDef, so their defaults
            // are decided apart from the integer columns.
            newRow["kc_batch_action_key"]           = _dataUtil.GetKeyOrDef(_o.KcBatchActionKey);
            newRow["kc_batch_action_id"]            = _dataUtil.GetStringOrDef(_o.KcBatchActionId);
            newRow["etl_job_key"]                   = _dataUtil.GetKeyOrDef(_o.EtlJobKey);
            newRow["session_machine_name"]          = _dataUtil.GetStringOrDef(_o.SessionMachineName);
            newRow["session_event_type"]            = _dataUtil.GetIntOrDef(_o.SessionEventType);
            newRow["session_module"]                = _dataUtil.GetStringOrDef(_o.SessionModule);
            newRow["session_module_id"]             = _dataUtil.GetStringOrDef(_o.SessionModuleId);
            newRow["session_kc_user"]               = _dataUtil.GetStringOrDef(_o.SessionKcUser);
            newRow["session_kc_user_fullname"]      = _dataUtil.GetStringOrDef(_o.SessionKcUserFullname);
            newRow["session_station_id"]            = _dataUtil.GetStringOrDef(_o.SessionStationId);
            newRow["session_batch_name"]            = _dataUtil.GetStringOrDef(_o.SessionBatchName);
            newRow["session_batch_descr"]           = _dataUtil.GetStringOrDef(_o.SessionBatchDescr);
            newRow["session_batch_priority"]        = _dataUtil.GetIntOrDef(_o.SessionBatchPriority);
            // Dates use _util.GetDBValidDate instead of a DBDataUtil helper; the same call fills
            // session_start_time and status_batch_creation_time further down.
            newRow["session_end_datetime"]          = _util.GetDBValidDate(_o.SessionEndDatetime);
            newRow["session_kc_batch_id"]           = _dataUtil.GetStringOrDef(_o.SessionKcBatchId);
            newRow["session_batch_class"]           = _dataUtil.GetStringOrDef(_o.SessionBatchClass);
            newRow["session_batch_class_descr"]     = _dataUtil.GetStringOrDef(_o.SessionBatchClassDescr);
            newRow["session_site_name"]             = _dataUtil.GetStringOrDef(_o.SessionSiteName);
            newRow["session_site_id"]               = _dataUtil.GetIntOrDef(_o.SessionSiteId);
            // Each ch_sum and ch_tsf value is converted on its own with GetIntOrDef, so an odd
            // value in one column does not affect its neighbours.
            newRow["ch_sum_ch_form_types_num"]      = _dataUtil.GetIntOrDef(_o.ChSumChFormTypesNum);
            newRow["ch_sum_docs_created_num"]       = _dataUtil.GetIntOrDef(_o.ChSumDocsCreatedNum);
            newRow["ch_sum_docs_deleted_num"]       = _dataUtil.GetIntOrDef(_o.ChSumDocsDeletedNum);
            newRow["ch_sum_docs_completed_num"]     = _dataUtil.GetIntOrDef(_o.ChSumDocsCompletedNum);
            newRow["ch_sum_pages_deleted_num"]      = _dataUtil.GetIntOrDef(_o.ChSumPagesDeletedNum);
            newRow["ch_sum_pages_replaced_num"]     = _dataUtil.GetIntOrDef(_o.ChSumPagesReplacedNum);
            newRow["ch_sum_pages_scanned_total_num"] = _dataUtil.GetIntOrDef(_o.ChSumPagesScannedTotalNum);
            // The DataRow indexer matches column names exactly, so this name has to keep the
            // spelling used by the staging table as it stands.
            newRow["ch_tsf_docs_unclassfied_num"]   = _dataUtil.GetIntOrDef(_o.ChTsfDocsUnclassfiedNum);
            newRow["ch_tsf_batch_rule_fail_num"]    = _dataUtil.GetIntOrDef(_o.ChTsfBatchRuleFailNum);
            newRow["ch_tsf_batch_problems_num"]     = _dataUtil.GetIntOrDef(_o.ChTsfBatchProblemsNum);
            newRow["ch_tsf_folder_rule_fail_num"]   = _dataUtil.GetIntOrDef(_o.ChTsfFolderRuleFailNum);

            newRow["ch_tsf_folder_problems_num"]    = _dataUtil.GetIntOrDef(_o.ChTsfFolderProblemsNum);
            newRow["ch_tsf_doc_rule_fail_num"]      = _dataUtil.GetIntOrDef(_o.ChTsfDocRuleFailNum);
            newRow["ch_tsf_doc_problems_num"]       = _dataUtil.GetIntOrDef(_o.ChTsfDocProblemsNum);
            newRow["ch_tsf_folders_merged_num"]     = _dataUtil.GetIntOrDef(_o.ChTsfFoldersMergedNum);
            newRow["ch_tsf_folders_split_num"]      = _dataUtil.GetIntOrDef(_o.ChTsfFoldersSplitNum);
            newRow["ch_tsf_folders_created_num"]    = _dataUtil.GetIntOrDef(_o.ChTsfFoldersCreatedNum);
            newRow["ch_tsf_folders_deleted_num"]    = _dataUtil.GetIntOrDef(_o.ChTsfFoldersDeletedNum);
            newRow["ch_tsf_sep_correct_split_num"]  = _dataUtil.GetIntOrDef(_o.ChTsfSepCorrectSplitNum);
            newRow["ch_tsf_sep_wrong_split_num"]    = _dataUtil.GetIntOrDef(_o.ChTsfSepWrongSplitNum);
            newRow["ch_tsf_sep_missing_split_num"]  = _dataUtil.GetIntOrDef(_o.ChTsfSepMissingSplitNum);
            newRow["ch_tsf_conf_classes_ch_num"]    = _dataUtil.GetIntOrDef(_o.ChTsfConfClassesChNum);
            newRow["ch_tsf_sugg_classes_ch_num"]    = _dataUtil.GetIntOrDef(_o.ChTsfSuggClassesChNum);
            newRow["ch_tsf_sugg_classes_ac_num"]    = _dataUtil.GetIntOrDef(_o.ChTsfSuggClassesAcNum);
            // The perf columns are stored as plain integers through GetIntOrDef; no unit
            // conversion happens here.
            newRow["perf_sum_session_dur_sec"]      = _dataUtil.GetIntOrDef(_o.PerfSumSessionDurSec);
            newRow["perf_tsf_time_class_sep_ms"]    = _dataUtil.GetIntOrDef(_o.PerfTsfTimeClassSepMs);
            newRow["session_start_time"]            = _util.GetDBValidDate(_o.SessionStartTime);
            newRow["perf_sum_key_strokes_num"]      = _dataUtil.GetIntOrDef(_o.PerfSumKeyStrokesNum);
            newRow["status_batch_creation_time"]    = _util.GetDBValidDate(_o.StatusBatchCreationTime); 
            newRow["status_batch_creation_user"]    = _dataUtil.GetStringOrDef(_o.StatusBatchCreationUser);
            newRow["status_batch_creation_station"] = _dataUtil.GetStringOrDef(_o.StatusBatchCreationStation);

            // status_batch_state is stored as an integer code, while the next module name and id
            // stay strings.
            newRow["status_batch_state"]            = _dataUtil.GetIntOrDef(_o.StatusBatchState);
            newRow["status_loose_pages_num"]        = _dataUtil.GetIntOrDef(_o.StatusLoosePagesNum);
            newRow["status_documents_num"]          = _dataUtil.GetIntOrDef(_o.StatusDocumentsNum);
            newRow["status_pages_num"]              = _dataUtil.GetIntOrDef(_o.StatusPagesNum);
            newRow["status_next_module"]            = _dataUtil.GetStringOrDef(_o.StatusNextModule);
            newRow["status_next_module_id"]         = _dataUtil.GetStringOrDef(_o.StatusNextModuleId);
            // The six s_type flags are the only columns converted with GetBoolOrDef.
            newRow["s_type_is_recognition"]         = _dataUtil.GetBoolOrDef(_o.STypeIsRecognition);
            newRow["s_type_is_validation"]          = _dataUtil.GetBoolOrDef(_o.STypeIsValidation);
            newRow["s_type_is_classification"]      = _dataUtil.GetBoolOrDef(_o.STypeIsClassification);
            newRow["s_type_is_correction"]          = _dataUtil.GetBoolOrDef(_o.STypeIsCorrection);
            newRow["s_type_is_docreview"]           = _dataUtil.GetBoolOrDef(_o.STypeIsDocreview);
            newRow["s_type_is_attended"]            = _dataUtil.GetBoolOrDef(_o.STypeIsAttended);


            // The returned row is the same object held in table.Rows, so later changes made by the
            // caller show up in the table.
            return newRow;
        }

        #endregion
    }
}
