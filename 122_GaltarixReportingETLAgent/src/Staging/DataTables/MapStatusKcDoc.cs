/*
 * Maps one document status DTO onto a row that it appends to the given table and returns, and
 * GetObject returns that DTO. The constructor stores the DTO and an IUtil. Each column except
 * is_system_classified is filled through a DBDataUtil helper that matches the column's kind.
 */
using System.Data;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Staging.DataTables
{
    /// <summary>
    /// Maps one document status record onto a new staging row.
    /// </summary>
    internal class MapStatusKcDoc : IMapDataTask
    {
        private DBDataUtil _dataUtil = new DBDataUtil();

        private IStatusKcDoc _o;
        private IUtil _util;

        public MapStatusKcDoc(IStatusKcDoc o, IUtil util)
        {
            _o = o;
            _util = util;
        }

        public object GetObject()
        {
            return _o;
        }

        /// <summary>
        /// Adding the row before filling it means a missing column name throws with a partly filled
        /// row already in the table. The ref table itself is never replaced.
        /// </summary>
        public DataRow MapDataRow(ref DataTable table)
        {
            DataRow row = table.NewRow();
            table.Rows.Add(row);

            row["status_kc_doc_key"] = _dataUtil.GetKeyOrDef(_o.StatusKcDocKey);
            row["status_kc_doc_id"] = _dataUtil.GetStringOrDef(_o.StatusKcDocId);
            row["parent_alt_key"] = _dataUtil.GetStringOrDef(_o.ParentAltKey);
            row["kc_batch_action_key"] = _dataUtil.GetKeyOrDef(_o.KcBatchActionKey);
            row["kc_doc_id"] = _dataUtil.GetStringOrDef(_o.KcDocId);
            row["class_tsf_group_value"] = _dataUtil.GetStringOrDef(_o.ClassTsfGroupValue);
            row["class_tsf_class"] = _dataUtil.GetStringOrDef(_o.ClassTsfClass);
            row["class_doc_class"] = _dataUtil.GetStringOrDef(_o.ClassDocClass);
            row["class_form_type"] = _dataUtil.GetStringOrDef(_o.ClassFormType);
            // Flag columns go through GetBoolOrDef, while class_tsf_conf_perc and the counts below
            // use GetIntOrDef.
            row["class_tsf_is_conf_class"] = _dataUtil.GetBoolOrDef(_o.ClassTsfIsConfClass);
            row["class_tsf_conf_perc"] = _dataUtil.GetIntOrDef(_o.ClassTsfConfPerc);
            row["is_exported_completely"] = _dataUtil.GetBoolOrDef(_o.IsExportedCompletely);
            row["is_completed"] = _dataUtil.GetBoolOrDef(_o.IsCompleted);
            row["is_partially_filled"] = _dataUtil.GetBoolOrDef(_o.IsPartiallyFilled);
            row["fields_num"] = _dataUtil.GetIntOrDef(_o.FieldsNum);
            row["pages_num"] = _dataUtil.GetIntOrDef(_o.PagesNum);
            row["tsf_key_strokes_num"] = _dataUtil.GetIntOrDef(_o.TsfKeyStrokesNum);
            row["original_doc_id"] = _dataUtil.GetStringOrDef(_o.OriginalDocId);
            row["tsf_time_ocr_ms"] = _dataUtil.GetIntOrDef(_o.TsfTimeOcrMs);
            row["tsf_time_extr_ms"] = _dataUtil.GetIntOrDef(_o.TsfTimeExtrMs);
            row["tsf_time_spent_ms"] = _dataUtil.GetIntOrDef(_o.TsfTimeSpentMs);
            row["tsf_time_class_ms"] = _dataUtil.GetIntOrDef(_o.TsfTimeClassMs);
            // Written exactly as the DTO returns it, without a helper, unlike every other column
            // here.
            row["is_system_classified"] = _o.IsSystemClassified;
            // Several columns are named differently from their properties. The ta_document_group_*
            // columns take the DocumentGroup* values. in_root_folder_position and
            // in_sub_folder_position take RootFolderPosition and SubfolderPosition.
            // full_path_wo_closest and path_closest_subfolder take FullPathWithoutClosest and
            // ClosestSubfolder. Renaming either side must keep these pairs matched.
            row["ta_document_group_name"] = _dataUtil.GetStringOrDef(_o.DocumentGroupName);
            row["ta_document_group_version"] = _dataUtil.GetStringOrDef(_o.DocumentGroupVersion);
            row["ta_document_group_cat_name"] = _dataUtil.GetStringOrDef(_o.DocumentGroupCategoryName);
            row["ta_document_group_cat_id"] = _dataUtil.GetStringOrDef(_o.DocumentGroupCategoryId);
            row["ta_document_group_id"] = _dataUtil.GetStringOrDef(_o.DocumentGroupId);
            row["ta_document_type_id"] = _dataUtil.GetStringOrDef(_o.DocumentTypeId);
            row["in_root_folder_position"] = _dataUtil.GetIntOrDef(_o.RootFolderPosition);
            row["in_sub_folder_position"] = _dataUtil.GetIntOrDef(_o.SubfolderPosition);
            row["display_name"] = _dataUtil.GetStringOrDef(_o.DisplayName);
            row["root_folder_id"] = _dataUtil.GetStringOrDef(_o.RootFolderId);
            row["full_path_wo_closest"] = _dataUtil.GetStringOrDef(_o.FullPathWithoutClosest);
            row["path_closest_subfolder"] = _dataUtil.GetStringOrDef(_o.ClosestSubfolder);

            return row;
        }
    }
}
