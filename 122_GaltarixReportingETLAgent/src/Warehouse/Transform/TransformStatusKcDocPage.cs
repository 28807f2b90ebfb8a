/*
 * Collapses a stream of session rows into one page-dimension row per page_id. Each source row
 * updates the page's classification, processing, review and session-type fields. Date, time, class
 * and user keys are resolved through lookup helpers, and the lookup-or-insert helper may add
 * dimension rows through the database provider. Once the reader is exhausted, the collected pages
 * are written into result[2], which gets the PageDim schema plus doc, batch, action and session
 * columns.
 */
using System;
using Galtarix.Reporting.ETLAgent.DataAccess;
using System.Data;
using System.Collections.Generic;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;
using Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Services;
using Galtarix.Reporting.ETLAgent.DorvolinException;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform
{
    class TransformStatusKcDocPage : ITransformDataTask2
    {
        private IDBMSProvider _dbProvider;
        private int _etlJobKey = -1;
        private DBDataUtil _dbUtil = new DBDataUtil();
        public List<IDataReader> readers;
        private ILogger _logger = LogRegistry.GetLoggerInstance();

        public TransformStatusKcDocPage(IDBMSProvider dbProvider, int etlJobKey)
        {
            _dbProvider = dbProvider;
            _etlJobKey = etlJobKey;
        }

        /// <summary>
        /// Returns null instead of throwing when the page has not been seen yet.
        /// </summary>
        private PageDim GetPage(string pageId, IDictionary<string, PageDim> dict)
        {
            if (dict.ContainsKey(pageId))
            {
                return dict[pageId];
            }

            return null;
        }

        /// <summary>
        /// Dictionary.Add throws on a duplicate PageId, so callers must check GetPage first, as
        /// Transform does.
        /// </summary>
        private void AddToList(PageDim pageDim, IDictionary<string, PageDim> dict)
        {
            dict.Add(pageDim.PageId, pageDim);
        }

        public void Transform(IDataReader sourceData, DataTable[] result)
        {
            LookupDateKey ldk = new LookupDateKey();
            LookupTimeKey ltk = new LookupTimeKey();
            // Created once and reused for every row through SetValue, like the date and time
            // lookups; it receives this run's job key.
            LookupOrInsertDimKey lodk = new LookupOrInsertDimKey(null, _dbProvider, _etlJobKey);

            BatchDim batchDim = new BatchDim();
            PageDim pageDim = new PageDim();
            DocDim docDim = new DocDim();

            // Only result[2] is used, so the array must have at least three elements.
            pageDim.CreateTableSchema(result[2]);

            DataTable dtP = result[2];
            dtP.Columns.Add(docDim.GetNameColumnName(), typeof(string));
            dtP.Columns.Add(batchDim.GetNameColumnName(), typeof(string));
            dtP.Columns.Add("action_type", typeof(int));
            dtP.Columns.Add("session_type", typeof(int));
            

            IDictionary<string, PageDim> dict = new Dictionary<string, PageDim>();

            long startTick = Environment.TickCount;
            int cnt = 0;
            


            // Ordinals are resolved once before the loop; GetOrdinal throws if the reader lacks
            // any of these columns.
            int order_session_end_datetime = sourceData.GetOrdinal("session_end_datetime");
            int order_class_tsf_class = sourceData.GetOrdinal("class_tsf_class");
            int order_page_id = sourceData.GetOrdinal("page_id");
            int order_s_type_is_recognition = sourceData.GetOrdinal("s_type_is_recognition");
            int order_s_type_is_validation = sourceData.GetOrdinal("s_type_is_validation");
            int order_s_type_is_classification = sourceData.GetOrdinal("s_type_is_classification");
            int order_s_type_is_correction = sourceData.GetOrdinal("s_type_is_correction");
            int order_s_type_is_docreview = sourceData.GetOrdinal("s_type_is_docreview");

            int order_session_kc_user = sourceData.GetOrdinal("session_kc_user");
            int order_session_kc_user_fullname = sourceData.GetOrdinal("session_kc_user_fullname");
            int order_docid = sourceData.GetOrdinal("kc_doc_id");
            int order_batchid = sourceData.GetOrdinal("session_kc_batch_id");
            int order_is_exported_completely = sourceData.GetOrdinal("is_exported_completely");

            while (sourceData.Read())
            {                
                DateTime dt = NullSafeGetter.GetDateOrDef(sourceData, order_session_end_datetime);
                int dateKey = ldk.SetValue(dt).LookupInt();
                int timeKey = ltk.SetValue(dt).LookupInt();
                string page_id = NullSafeGetter.GetStringOrDef(sourceData, order_page_id);

                #region classification
                // Several source rows can share a page_id. The first creates the entry, and later
                // rows overwrite its class, doc, batch, processing time and export flag, so the
                // last row read wins for those fields.
                PageDim page = GetPage(page_id, dict);
                if(page == null)
                {                    
                    page = new PageDim();
                    page.PageId = page_id;
                    AddToList(page, dict);
                }

                int tsfClassKey = lodk.SetValue(new TsfClassDim()
                {
                    TsfClass = NullSafeGetter.GetStringOrDef(sourceData, order_class_tsf_class)
                }).LookupInt();

                page.EtlJobKey = _etlJobKey;
                page.TsfClassKey = tsfClassKey;

                page.DocId = NullSafeGetter.GetStringOrDef(sourceData, order_docid);
                page.BatchId = NullSafeGetter.GetStringOrDef(sourceData, order_batchid);
                page.EtlJobKey = _etlJobKey;

                page.LastProcDateKey = dateKey;
                page.LastProcTimeKey = timeKey;
                page.DtLastProcDatetime = dt;
                page.IsExported = NullSafeGetter.GetBoolOrDef(sourceData, order_is_exported_completely);                
                #endregion                

                bool is_recognition = NullSafeGetter.GetBoolOrDef(sourceData, order_s_type_is_recognition);
                bool is_validation = NullSafeGetter.GetBoolOrDef(sourceData, order_s_type_is_validation);
                bool is_classification = NullSafeGetter.GetBoolOrDef(sourceData, order_s_type_is_classification);
                bool is_correction = NullSafeGetter.GetBoolOrDef(sourceData, order_s_type_is_correction);
                bool is_docreview = NullSafeGetter.GetBoolOrDef(sourceData, order_s_type_is_docreview);

                // The page's current session type is passed in with this row's flags, so the
                // result depends on rows read earlier for the same page.
                page.SessionType = new LookupSessionType(page.SessionType, is_recognition, is_validation, is_classification, is_correction, is_docreview).LookupInt();
                
                // Classification rows also record the initial class and when classification
                // happened; a later classification row for the same page replaces them.
                if (is_classification)
                {
                    page.InitialTsfClassKey = tsfClassKey;
                    page.ClassifiedDateKey = dateKey;
                    page.ClassifiedTimeKey = timeKey;
                    page.DtLastClassDatetime = dt;                    
                }
                if (is_docreview)
                {
                    page.ReviewedDateKey = dateKey;
                    page.ReviewedTimeKey = timeKey;

                    // The reviewing user is looked up or inserted with this row's end time as its
                    // last-change time and this run's job key.
                    int reviewUserKey = lodk.SetValue(new Dimension.UserDim()
                    {
                        UserLogonName = NullSafeGetter.GetStringOrDef(sourceData, order_session_kc_user),
                        UserFullname = NullSafeGetter.GetStringOrDef(sourceData, order_session_kc_user_fullname),
                        DtLastChange = dt,
                        EtlJobKey = _etlJobKey
                    }).LookupInt();

                    page.ReviewUserKey = reviewUserKey;
                    page.DtLastReviewDatetime = dt;
                }

                // Progress is logged at every 10,000th row, for example after rows 10000 and 20000
                // but not at 25000.
                if ((++cnt) % 10000 == 0) _logger.LogInfo(GetType(), "Transformed {0} records ... ", cnt.ToString());
            }
            _logger.LogDebug(GetType(), "Filling the datable ....");
            dtP.BeginLoadData();
            // Rows are added in dictionary enumeration order, not source order.
            foreach (KeyValuePair<string, PageDim> p in dict)
            {
                PageDim pDim = p.Value;
                DataRow dr = pDim.MapNewDataRow(dtP);
                dr[docDim.GetNameColumnName()] = pDim.DocId;
                dr[batchDim.GetNameColumnName()] = pDim.BatchId;
                // Every page row gets action_type 0, while session_type carries the value built up
                // across its source rows.
                dr["action_type"] = 0;
                dr["session_type"] = pDim.SessionType;
            }
            // AcceptChanges marks the new rows Unchanged, so any later code that reads the table
            // by row state will not see them as Added.
            dtP.AcceptChanges();
            dtP.EndLoadData();
            _logger.LogDebug(GetType(), "OK ....");

            // TickCount is in milliseconds and the division is integer, so 2,500 ms is reported as
            // 2 seconds; cnt counts source rows, not the pages written.
            _logger.LogInfo(GetType(), "Time " + (Environment.TickCount - startTick) / 1000 + " seconds, Total transformed records = " + cnt);

        }
    }
}
