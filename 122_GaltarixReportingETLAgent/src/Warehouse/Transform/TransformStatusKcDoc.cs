/*
 * Turns document session rows into a document dimension table in result[0] and a document session
 * snapshot fact table in result[1]. Transform resolves column ordinals once. Then, for each row,
 * it looks up date, time, module, station, user and document class keys, builds a DocDim and a
 * DocSessSnapshotFact, and adds one fact row. Dimension rows are kept one per document id: the
 * first row for a document creates its row, and later rows update it and recompute its
 * session_type from the stored value and their own flags. A temporary key column makes that lookup
 * possible and is removed after the loop.
 */
using System;
using System.Data;
using System.Collections.Generic;

using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;
using Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup;
using Galtarix.Reporting.ETLAgent.Warehouse.Fact;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform
{
    class TransformStatusKcDoc : ITransformDataTask2
    {
        private IDBMSProvider _dbProvider = null;
        private int _etlJobKey = -1;
        private DBDataUtil _dbUtil = new DBDataUtil();
        private ILogger _logger = LogRegistry.GetLoggerInstance();

        public TransformStatusKcDoc(IDBMSProvider dbProvider, int etlJobKey)
        {
            _dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }

        /// <summary>
        /// Expects result[0] and result[1] to receive the dimension and fact schemas, and
        /// sourceData to have every column named in the GetOrdinal calls.
        /// </summary>
        public void Transform(IDataReader sourceData, DataTable[] result)
        {
            // These three lookups are created once and reused for every row. SetValue sets what
            // the next LookupInt resolves, and the third instance resolves the module, station,
            // user and all document class keys below.
            LookupDateKey sessionEndLookupDateKey = new LookupDateKey();
            LookupTimeKey sessionEndLookupTimeKey = new LookupTimeKey();
            LookupOrInsertDimKey moduleDimLookupIns = new LookupOrInsertDimKey(null, _dbProvider, _etlJobKey);

            DocDim docDim = new DocDim();
            docDim.CreateTableSchema(result[0]);
            DataTable tmpDimDocTable = result[0];
            // These helper columns sit beyond the DocDim schema. session_type accumulates session
            // flags per document, action_type is set to 0 on new rows, and key holds the document
            // id for Rows.Find.
            tmpDimDocTable.Columns.Add("session_type", typeof(int));
            tmpDimDocTable.Columns.Add("action_type", typeof(int));
            tmpDimDocTable.Columns.Add("key", typeof(string));
            // The primary key on key lets Rows.Find fetch a document's row on later source rows.
            // It is dropped again after the loop.
            tmpDimDocTable.PrimaryKey = new DataColumn[] { tmpDimDocTable.Columns["key"] };

            // Records the document ids already in tmpDimDocTable, so each id gets exactly one
            // dimension row.
            IDictionary<string, string> mapRowExist = new Dictionary<string, string>();

            BatchSessSnapshotFact batchSessionSnapFact = new BatchSessSnapshotFact();
            // batchSessionSnapFact and batchDim are only asked for their name column names, which
            // become extra fact columns.
            BatchDim batchDim = new BatchDim();

            DocSessSnapshotFact docSessionSnapFact = new DocSessSnapshotFact();
            DocSessSnapshotFact docSessionSnapFactTmp = new DocSessSnapshotFact();
            docSessionSnapFactTmp.CreateTableSchema(result[1]);
            DataTable fctRepFactDocSessSnapshotTable = result[1];
            // These three extra string columns carry the document id, batch action id and batch id
            // on each fact row.
            fctRepFactDocSessSnapshotTable.Columns.Add(docDim.GetNameColumnName(), typeof(string));
            fctRepFactDocSessSnapshotTable.Columns.Add(batchSessionSnapFact.GetNameColumnName(), typeof(string));
            fctRepFactDocSessSnapshotTable.Columns.Add(batchDim.GetNameColumnName(), typeof(string));

            // Load mode suspends index upkeep and constraint checks until EndLoadData.
            tmpDimDocTable.BeginLoadData();
            fctRepFactDocSessSnapshotTable.BeginLoadData();

            long t1 = Environment.TickCount;
            int ctRecProcessed = 0;
            // GetOrdinal throws IndexOutOfRangeException when the reader lacks a column, so a
            // missing column fails the whole transform before any row is read.
            int sessEndKeyOrdinal = sourceData.GetOrdinal("session_end_datetime");
            int classTsfClassOrdinal = sourceData.GetOrdinal("class_tsf_class");
            int classDocClassOrdinal = sourceData.GetOrdinal("class_doc_class");
            int classFormTypeOrdinal = sourceData.GetOrdinal("class_form_type");
            int classTsrGroupValOrdinal = sourceData.GetOrdinal("class_tsf_group_value");
            int sessModIdOrdinal = sourceData.GetOrdinal("session_module_id");
            int sessModOrdinal = sourceData.GetOrdinal("session_module");
            int sessSiteIdOrdinal = sourceData.GetOrdinal("session_site_id");
            int sessSiteNameOrdinal = sourceData.GetOrdinal("session_site_name");
            int sessStationIdOrdinal = sourceData.GetOrdinal("session_station_id");
            int sessEventTypeOrdinal = sourceData.GetOrdinal("session_event_type");
            int sessIsRecOrdinal = sourceData.GetOrdinal("s_type_is_recognition");
            int sessIsValOrdinal = sourceData.GetOrdinal("s_type_is_validation");
            int sessIsClassOrdinal = sourceData.GetOrdinal("s_type_is_classification");
            int sessIsCorrOrdinal = sourceData.GetOrdinal("s_type_is_correction");
            int sessIsDocReviewOrdinal = sourceData.GetOrdinal("s_type_is_docreview");
            int sessUserOrdinal = sourceData.GetOrdinal("session_kc_user");
            int sessUserOrdinalFullname = sourceData.GetOrdinal("session_kc_user_fullname");
            int sessDocIdOrdinal = sourceData.GetOrdinal("kc_doc_id");
            int sessBatchId = sourceData.GetOrdinal("session_kc_batch_id");
            int sessBatchActionId = sourceData.GetOrdinal("kc_batch_action_id");
            int sessDocExportedOrdinal = sourceData.GetOrdinal("is_exported_completely");

            int classConfPercOrdinal = sourceData.GetOrdinal("class_tsf_conf_perc");
            int tsfTimeSpentMsOrdinal = sourceData.GetOrdinal("tsf_time_spent_ms");
            int noFieldsOrdinal = sourceData.GetOrdinal("fields_num");
            int isConflyClassOrdinal = sourceData.GetOrdinal("class_tsf_is_conf_class");
            int keyStrokNumOrdinal = sourceData.GetOrdinal("tsf_key_strokes_num");
            int tsfTimeClassMsOrdinal = sourceData.GetOrdinal("tsf_time_class_ms");
            int tsfTimeExtrMsOrdinal = sourceData.GetOrdinal("tsf_time_extr_ms");
            int tsfTimeOcrMsOrdinal = sourceData.GetOrdinal("tsf_time_ocr_ms");
            int pagesNumOrdinal = sourceData.GetOrdinal("pages_num");

            while (sourceData.Read())
            {
                // Holds the session_end_datetime value. It feeds the end date and time keys, every
                // DtLastChange and the fact's end time.
                DateTime dtSessStart = NullSafeGetter.GetDateOrDef(sourceData, sessEndKeyOrdinal);
                // Both keys come from the same value, so the date key and the time key always
                // describe the same instant.
                int dsessEndDateKey = sessionEndLookupDateKey.SetValue(dtSessStart).LookupInt();
                int dsessEndTimeKey = sessionEndLookupTimeKey.SetValue(dtSessStart).LookupInt();
                // The module dimension is looked up by its composed key, as station is below. User
                // and the document class dimensions pass the object itself.
                ModDim dimMod = new ModDim() { ModId = NullSafeGetter.GetStringOrDef(sourceData, sessModIdOrdinal), ModName = NullSafeGetter.GetStringOrDef(sourceData, sessModOrdinal), ModType = _dbUtil.MOD_TYPE_STANDARD, EtlJobKey = _etlJobKey, DtLastChange = dtSessStart };
                int modeKey = moduleDimLookupIns.SetValue(dimMod.ComposeKey()).LookupInt();


                int stationKey = moduleDimLookupIns
                    .SetValue(new StationDim()
                    {
                        StationName = NullSafeGetter.GetStringOrDef(sourceData,
                                                                    sessStationIdOrdinal),
                        SiteId = NullSafeGetter.GetKeyOrDef(sourceData,
                                                            sessSiteIdOrdinal),
                        SiteName = NullSafeGetter.GetStringOrDef(sourceData,
                                                                 sessSiteNameOrdinal),
                        EtlJobKey = _etlJobKey,
                        DtLastChange = dtSessStart
                    }.ComposeKey()).LookupInt();

                int userKey = moduleDimLookupIns
                    .SetValue(new UserDim()
                    {
                        UserLogonName = NullSafeGetter.GetStringOrDef(sourceData,
                                                                      sessUserOrdinal),
                        UserFullname = NullSafeGetter.GetStringOrDef(sourceData,
                                                                     sessUserOrdinalFullname),
                        EtlJobKey = _etlJobKey,
                        DtLastChange = dtSessStart

                    })
                    .LookupInt();

                int sessEventType = NullSafeGetter.GetIntOrDef(sourceData, sessEventTypeOrdinal);
                // These five flags feed both the dimension's accumulated session_type and the
                // fact's per-session type.
                bool isRecognition = NullSafeGetter.GetBoolOrDef(sourceData, sessIsRecOrdinal);
                bool isValidation = NullSafeGetter.GetBoolOrDef(sourceData, sessIsValOrdinal);
                bool isClassification = NullSafeGetter.GetBoolOrDef(sourceData, sessIsClassOrdinal);
                bool isCorrection = NullSafeGetter.GetBoolOrDef(sourceData, sessIsCorrOrdinal);
                bool isDocReview = NullSafeGetter.GetBoolOrDef(sourceData, sessIsDocReviewOrdinal);

                // A fresh DocDim carries only this row's values, which go into a new row or are
                // applied to the stored one.
                docDim = new DocDim();
                docDim.EtlJobKey = _etlJobKey;

                docDim.DocClassKey = moduleDimLookupIns
                    .SetValue(new DocClassDim()
                    {
                        DocClass = NullSafeGetter.GetStringOrDef(sourceData, classDocClassOrdinal),
                        EtlJobKey = _etlJobKey
                    }).LookupInt();

                // DocId, read from kc_doc_id, is the merge key for dimension rows below.
                docDim.DocId = NullSafeGetter.GetStringOrDef(sourceData, sessDocIdOrdinal);

                docDim.FormTypeKey = moduleDimLookupIns
                    .SetValue(new FormTypeDim()
                    {
                        FormType = NullSafeGetter.GetStringOrDef(sourceData, classFormTypeOrdinal),
                        EtlJobKey = _etlJobKey
                    }).LookupInt();

                docDim.GroupValueKey = moduleDimLookupIns
                    .SetValue(new GroupValueDim()
                    {
                        GroupValue = NullSafeGetter.GetStringOrDef(sourceData, classTsrGroupValOrdinal),
                        EtlJobKey = _etlJobKey
                    }).LookupInt();

                docDim.TsfClassKey = moduleDimLookupIns
                    .SetValue(new TsfClassDim()
                    {
                        TsfClass = NullSafeGetter.GetStringOrDef(sourceData, classTsfClassOrdinal),
                        EtlJobKey = _etlJobKey
                    }).LookupInt();

                // When this row does not mark the document exported, both export keys are -1.
                docDim.IsExported = NullSafeGetter.GetBoolOrDef(sourceData, sessDocExportedOrdinal);
                docDim.ExportDateKey = docDim.IsExported ? dsessEndDateKey : -1;
                docDim.ExportTimeKey = docDim.IsExported ? dsessEndTimeKey : -1;

                // Every row sets the last-processed keys and time from its own session end,
                // station and user.
                docDim.LastProcDateKey = dsessEndDateKey;
                docDim.LastProcTimeKey = dsessEndTimeKey;
                docDim.LastProcStationKey = stationKey;
                docDim.LastProcUserKey = userKey;
                docDim.DtLastProcDatetime = dtSessStart;

                // Only classification sessions set the initial class keys and the classified time,
                // copying the class keys just resolved for this row.
                if (isClassification)
                {
                    docDim.InitialDocClassKey = docDim.DocClassKey;
                    docDim.InitialTsfClassKey = docDim.TsfClassKey;
                    docDim.ClassifiedDateKey = dsessEndDateKey;
                    docDim.ClassifiedTimeKey = dsessEndTimeKey;
                    docDim.DtLastClassDatetime = dtSessStart;
                }

                // Only review sessions set the reviewed date, time, user and time stamp.
                if (isDocReview)
                {
                    docDim.ReviewedDateKey = dsessEndDateKey;
                    docDim.ReviewedTimeKey = dsessEndTimeKey;
                    docDim.ReviewUserKey = userKey;
                    docDim.DtLastReviewDatetime = dtSessStart;
                }

                string currentKey = docDim.DocId;
                if (mapRowExist.ContainsKey(currentKey))
                {
                    DataRow foundRow = tmpDimDocTable.Rows.Find(currentKey);
                    // The stored session_type is passed as the starting value, so the type is
                    // recomputed from what the document already holds plus this row's flags.
                    int sessionType = new LookupSessionType(_dbUtil.GetIntOrDef(foundRow["session_type"]),
                                                      isRecognition,
                                                      isValidation,
                                                      isClassification,
                                                      isCorrection,
                                                      isDocReview).LookupInt();

                    foundRow["session_type"] = sessionType;
                    docDim.MapUpdateDataRow(foundRow);
                }
                else
                {
                    DataRow newRow = docDim.MapNewDataRow(tmpDimDocTable);
                    // A new document starts from session type 0, so its value comes from this
                    // row's flags only.
                    int sessionType = new LookupSessionType(0,
                                                        isRecognition,
                                                        isValidation,
                                                        isClassification,
                                                        isCorrection,
                                                        isDocReview).LookupInt();
                    newRow["session_type"] = sessionType;
                    // action_type always starts at 0 here and is not changed later in this method.
                    newRow["action_type"] = 0;
                    // Fills the column that Rows.Find searches; a second row for the same document
                    // id finds this row.
                    newRow["key"] = currentKey;
                    mapRowExist.Add(currentKey, currentKey);
                }

                // fact holder
                docSessionSnapFact = new DocSessSnapshotFact();
                // Each source row gives one fact row with the same end time, module, station and
                // user keys as the dimension. Its session type, set below, starts from 0, so
                // unlike the dimension's it reflects this session alone.
                docSessionSnapFact.DtEndDatetime = dtSessStart;
                docSessionSnapFact.EtlJobKey = _etlJobKey;
                docSessionSnapFact.ModKey = modeKey;
                docSessionSnapFact.StationKey = stationKey;
                docSessionSnapFact.UserKey = userKey;

                // fact

                docSessionSnapFact.ClassConfidencePerc = NullSafeGetter.GetIntOrDef(sourceData, classConfPercOrdinal);
                docSessionSnapFact.DocSessDurationMs = NullSafeGetter.GetIntOrDef(sourceData, tsfTimeSpentMsOrdinal);
                docSessionSnapFact.FieldNum = NullSafeGetter.GetIntOrDef(sourceData, noFieldsOrdinal);
                docSessionSnapFact.IsConflyClassified = NullSafeGetter.GetBoolOrDef(sourceData, isConflyClassOrdinal);
                docSessionSnapFact.KeyStrokNum = NullSafeGetter.GetIntOrDef(sourceData, keyStrokNumOrdinal);
                docSessionSnapFact.MsInClass = NullSafeGetter.GetIntOrDef(sourceData, tsfTimeClassMsOrdinal);
                docSessionSnapFact.MsInExtr = NullSafeGetter.GetIntOrDef(sourceData, tsfTimeExtrMsOrdinal);
                docSessionSnapFact.MsInOcr = NullSafeGetter.GetIntOrDef(sourceData, tsfTimeOcrMsOrdinal);
                docSessionSnapFact.PageNum = NullSafeGetter.GetIntOrDef(sourceData, pagesNumOrdinal);

                // key
                docSessionSnapFact.EndDateKey = dsessEndDateKey;
                docSessionSnapFact.EndTimeKey = dsessEndTimeKey;

                // sess type
                docSessionSnapFact.SessionType = new LookupSessionType(0,
                                                                       isRecognition,
                                                                       isValidation,
                                                                       isClassification,
                                                                       isCorrection,
                                                                       isDocReview).LookupInt();

                // map
                DataRow row = docSessionSnapFact.MapNewDataRow(fctRepFactDocSessSnapshotTable);
                row[docDim.GetNameColumnName()] = docDim.DocId;
                row[batchSessionSnapFact.GetNameColumnName()] = NullSafeGetter.GetStringOrDef(sourceData, sessBatchActionId);
                row[batchDim.GetNameColumnName()] = NullSafeGetter.GetStringOrDef(sourceData, sessBatchId);

                // progress reporter
                if (((++ctRecProcessed) % 10000) == 0)
                {
                    _logger.LogInfo(GetType(), "Transformed {0} records ... ", ctRecProcessed.ToString());
                }
            }

            // The primary key must be cleared first, because a column that belongs to a primary
            // key cannot be removed. The key column is not needed once the loop is done.
            tmpDimDocTable.PrimaryKey = null;
            tmpDimDocTable.Columns.Remove("key");

            // AcceptChanges leaves every fact row Unchanged rather than Added.
            fctRepFactDocSessSnapshotTable.AcceptChanges();

            // loading accepted values
            tmpDimDocTable.AcceptChanges();

            // EndLoadData turns constraints and indexes back on. The dimension table's key was
            // dropped above, so no key check applies to it here.
            tmpDimDocTable.EndLoadData();
            fctRepFactDocSessSnapshotTable.EndLoadData();

            // Reports elapsed whole seconds, truncated by integer division, and the number of
            // source rows processed.
            _logger.LogInfo(GetType(), "Time " + ((Environment.TickCount - t1) / 1000) + " seconds, " +
                                       "Total transformed records = " + ctRecProcessed);
        }
    }
}
