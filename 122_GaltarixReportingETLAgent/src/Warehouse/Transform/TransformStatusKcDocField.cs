/*
 * Reads each source row once, building an in-memory field dimension table and a field fact table.
 * Each table gets a temporary primary key so that Rows.Find can tell new entries from ones already
 * seen. A field name only adds a dimension row the first time it appears. A document field adds a
 * fact row the first time and after that updates the same row in place. Before the tables are
 * handed on, the temporary keys and the helper key column are removed.
 */
using System;
using System.Collections.Generic;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;
using Galtarix.Reporting.ETLAgent.Warehouse.Fact;
using Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform
{
    /// <summary>
    /// Folds the field status rows of the document sessions into one field dimension row per field
    /// name and one accumulated field fact row per document field (document id, field name and
    /// table row). The rows come ordered by session end time, so later sessions overwrite the
    /// values of earlier ones; the first value seen is kept as the original value.
    /// </summary>
    class TransformStatusKcDocField : ITransformDataTask2
    {
        private IDBMSProvider _dbProvider = null;
        private int _etlJobKey = -1;
        private DBDataUtil _dbUtil = new DBDataUtil();
        private ILogger _logger = LogRegistry.GetLoggerInstance();

        public TransformStatusKcDocField(IDBMSProvider dbProvider, int etlJobKey)
        {
            _dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }

        /// <summary>
        /// result[0] receives the field names (loaded by LoadFieldDim) and result[2] the field
        /// facts with the document, batch, field and group value names that the load resolves to
        /// keys (LoadFieldAccumFact).
        /// </summary>
        public void Transform(IDataReader sourceData, DataTable[] result)
        {
            FieldDim fieldDim = new FieldDim();
            DataTable tFieldDim = fieldDim.CreateTableSchema(result[0]);
            // Keying the dimension table on the field name is what lets Rows.Find(fieldName) below
            // detect names that have already been added.
            tFieldDim.PrimaryKey = new DataColumn[] { tFieldDim.Columns[fieldDim.GetNameColumnName()] };

            DocDim docDim = new DocDim();
            BatchDim batchDim = new BatchDim();
            GroupValueDim groupValueDim = new GroupValueDim();

            FieldAccumFact fieldFact = new FieldAccumFact();
            DataTable tFieldFact = fieldFact.CreateTableSchema(result[2]);
            // These name columns are not part of the fact schema; they carry the ids and names
            // that the load later turns into keys.
            tFieldFact.Columns.Add(docDim.GetNameColumnName(), typeof(string));
            tFieldFact.Columns.Add(batchDim.GetNameColumnName(), typeof(string));
            tFieldFact.Columns.Add(fieldDim.GetNameColumnName(), typeof(string));
            tFieldFact.Columns.Add(groupValueDim.GetNameColumnName(), typeof(string));
            // The composite "key" column exists only so that facts can be found during the loop,
            // and it is dropped after the loop.
            tFieldFact.Columns.Add("key", typeof(string));
            tFieldFact.PrimaryKey = new DataColumn[] { tFieldFact.Columns["key"] };

            // These calls are paired with EndLoadData, which runs after the loop once the keys
            // have been removed.
            tFieldDim.BeginLoadData();
            tFieldFact.BeginLoadData();

            long t1 = Environment.TickCount;
            int ctRecProcessed = 0;

            while (sourceData.Read())
            {
                DateTime sessionEnd = _dbUtil.GetDateOrDef(sourceData["session_end_datetime"]);
                string fieldName = _dbUtil.GetStringOrDef(sourceData["field_name"]);
                string docId = _dbUtil.GetStringOrDef(sourceData["kc_doc_id"]);
                int rowNum = _dbUtil.GetIntOrDef(sourceData["row_num"]);
                string fieldValue = _dbUtil.GetStringOrDef(sourceData["field_value"]);

                // Only the first row with a given field name adds a dimension row; later rows with
                // the same name skip this step.
                if (tFieldDim.Rows.Find(fieldName) == null)
                {
                    new FieldDim() { FieldName = fieldName, EtlJobKey = _etlJobKey }.MapNewDataRow(tFieldDim);
                }

                // Each source row gets a fresh fact object, so a value that is only set under one
                // session kind, such as DtLastRecog, stays at its default for rows of other kinds.
                fieldFact = new FieldAccumFact();
                fieldFact.EtlJobKey = _etlJobKey;
                fieldFact.FieldTblIndex = rowNum;
                fieldFact.FieldValue = fieldValue;
                fieldFact.FieldConfidencePerc = _dbUtil.GetIntOrDef(sourceData["recog_conf_perc"]);
                fieldFact.KeyStrokNum = _dbUtil.GetIntOrDef(sourceData["key_strokes_num"]);
                fieldFact.ConfCharsNum = _dbUtil.GetIntOrDef(sourceData["conf_char_num"]);
                fieldFact.ConfCorrCharsNum = _dbUtil.GetIntOrDef(sourceData["tsf_corr_conf_char_num"]);
                fieldFact.UnconfCorrCharsNum = _dbUtil.GetIntOrDef(sourceData["tsf_corr_inconf_char_num"]);
                fieldFact.ConfIncorrCharsNum = _dbUtil.GetIntOrDef(sourceData["tsf_incorr_conf_char_num"]);
                fieldFact.UnconfIncorrCharsNum = _dbUtil.GetIntOrDef(sourceData["tsf_incorr_inconf_char_num"]);
                // The recognition status key is derived from two flags: whether the original value
                // was valid and whether it was changed.
                fieldFact.FieldRecogStatusKey = new LookupFieldRecogStatus(
                    _dbUtil.GetBoolOrDef(sourceData["tsf_is_orig_valid"]),
                    _dbUtil.GetBoolOrDef(sourceData["tsf_is_changed"])).LookupInt();
                fieldFact.DtLastSess = sessionEnd;

                bool isRecognition = _dbUtil.GetBoolOrDef(sourceData["s_type_is_recognition"]);
                if (isRecognition)
                {
                    fieldFact.DtLastRecog = sessionEnd;
                    // The character counts are the length of the value text; for example,
                    // "1250.00" gives 7.
                    fieldFact.CharsRecognizedNum = fieldValue.Length;
                }
                if (_dbUtil.GetBoolOrDef(sourceData["s_type_is_validation"]))
                {
                    fieldFact.DtLastValid = sessionEnd;
                    fieldFact.CharsValidatedNum = fieldValue.Length;
                }
                if (_dbUtil.GetBoolOrDef(sourceData["s_type_is_correction"]))
                    fieldFact.DtLastCorrec = sessionEnd;
                if (_dbUtil.GetBoolOrDef(sourceData["s_type_is_docreview"]))
                    fieldFact.DtLastReview = sessionEnd;
                if (_dbUtil.GetBoolOrDef(sourceData["s_type_is_classification"]))
                    fieldFact.DtLastClass = sessionEnd;

                // Document id, field name and table row identify one field of one document, for
                // example "D7_Amount_0".
                string key = docId + "_" + fieldName + "_" + rowNum;
                // A row that is found takes this source row's values; the batch id and group value
                // name are only written when the row is created, so later rows for the same field
                // do not change them.
                DataRow row = tFieldFact.Rows.Find(key);
                if (row != null)
                {
                    fieldFact.MapUpdateDataRow(row);
                }
                else
                {
                    // The original value is only set on this branch, the first time a document
                    // field is seen.
                    fieldFact.OriginalValue = fieldValue;
                    row = fieldFact.MapNewDataRow(tFieldFact);
                    row[docDim.GetNameColumnName()] = docId;
                    row[batchDim.GetNameColumnName()] = _dbUtil.GetStringOrDef(sourceData["session_kc_batch_id"]);
                    row[fieldDim.GetNameColumnName()] = fieldName;
                    row[groupValueDim.GetNameColumnName()] = _dbUtil.GetStringOrDef(sourceData["class_tsf_group_value"]);
                    row["key"] = key;
                }

                // With the pre-increment, the counter already includes the current row, so
                // progress is logged at 10000, 20000 and so on.
                if (((++ctRecProcessed) % 10000) == 0)
                {
                    _logger.LogInfo(GetType(), "Transformed {0} records ... ", ctRecProcessed.ToString());
                }
            }

            // The primary keys go before the key column is dropped.
            tFieldDim.PrimaryKey = null;
            tFieldFact.PrimaryKey = null;
            // Without the helper column, the fact table holds the fact schema plus the four name
            // columns that the load uses.
            tFieldFact.Columns.Remove("key");

            // AcceptChanges marks every added or updated row as Unchanged.
            tFieldDim.AcceptChanges();
            tFieldFact.AcceptChanges();
            tFieldDim.EndLoadData();
            tFieldFact.EndLoadData();

            // The integer division truncates, so an elapsed time of 2999 ms is logged as 0 seconds
            // and 2000 to 2999 ms as 2 seconds.
            _logger.LogInfo(GetType(), "Time " + ((Environment.TickCount - t1) / 1000) + " seconds, " +
                                       "Total transformed records = " + ctRecProcessed);
        }
    }
}
