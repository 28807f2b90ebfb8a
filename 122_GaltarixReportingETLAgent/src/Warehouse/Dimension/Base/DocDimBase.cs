/*
 * Holds one doc_dim row in private fields, each paired with a public flag that its setter raises,
 * and turns that row into SQL parameters and DataTable rows. An insert sends every column but the
 * key through GetInsertParameters and GetInsertString. An update builds its parameters from
 * flagged columns only, and GetUpdateString then makes the set list and the where clause from that
 * same array. MapNewDataRow and MapUpdateDataRow do the same work in memory against a table shaped
 * by CreateTableSchema. GetKey and GetRegistry read DimensionLookupRegistry.DocDimRegistry, which
 * GetKey searches by the doc_id value.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    /// <summary>
    /// A doc_dim row: one captured document, keyed by its document id, with the class, form type,
    /// group value, export state and the dates, stations and users of its creation, last
    /// processing, classification and review.
    /// </summary>
    internal abstract class DocDimBase : IDimension
    {
        /// <summary>
        /// Backing fields of the columns; each is written only through its property, and that
        /// property's setter also raises the matching Specified flag.
        /// </summary>
        private string _docId;
        private int _initialDocClassKey;
        private int _docClassKey;
        private int _initialTsfClassKey;
        private int _tsfClassKey;
        private int _formTypeKey;
        /// <summary>
        /// Both flags default to false in the constructor, and that default still goes into every
        /// insert.
        /// </summary>
        private bool _isExported;
        private bool _isAggr;
        private int _groupValueKey;
        /// <summary>
        /// Create, last processing, classification and review each have a date key, a time key and
        /// a DateTime column, while export has only its date and time keys.
        /// </summary>
        private int _createDateKey;
        private int _createTimeKey;
        private DateTime _dtCreateDatetime;
        private int _exportDateKey;
        private int _exportTimeKey;
        private int _lastProcDateKey;
        private int _lastProcTimeKey;
        private DateTime _dtLastProcDatetime;
        /// <summary>
        /// Last processing keeps both a station and a user key, while review keeps only a user key.
        /// </summary>
        private int _lastProcStationKey;
        private int _lastProcUserKey;
        private int _classifiedDateKey;
        private int _classifiedTimeKey;
        private DateTime _dtLastClassDatetime;
        private int _reviewedDateKey;
        private int _reviewedTimeKey;
        private DateTime _dtLastReviewDatetime;
        private int _reviewUserKey;
        private int _etlJobKey;

        /// <summary>
        /// Each default is assigned through its setter and its flag cleared afterwards, so a new
        /// instance has no column marked as specified.
        /// </summary>
        public DocDimBase()
        {
            // -1 is the marker GetKey reads as no key, which sends it to the registry.
            Key = -1;
            IsKeySpecified = false;
            // DocId starts as the text "Not set", not null, so a new instance inserts that text
            // and GetKey looks it up under it until a real id is assigned.
            DocId = "Not set";
            IsDocIdSpecified = false;
            InitialDocClassKey = -1;
            IsInitialDocClassKeySpecified = false;
            DocClassKey = -1;
            IsDocClassKeySpecified = false;
            InitialTsfClassKey = -1;
            IsInitialTsfClassKeySpecified = false;
            TsfClassKey = -1;
            IsTsfClassKeySpecified = false;
            FormTypeKey = -1;
            IsFormTypeKeySpecified = false;
            IsExported = false;
            IsIsExportedSpecified = false;
            IsAggr = false;
            IsIsAggrSpecified = false;
            GroupValueKey = -1;
            IsGroupValueKeySpecified = false;
            CreateDateKey = -1;
            IsCreateDateKeySpecified = false;
            CreateTimeKey = -1;
            IsCreateTimeKeySpecified = false;
            // This is the same date as DBDataUtil.DEFAULT_DATE, so an unset date matches the
            // staging default.
            DtCreateDatetime = new DateTime(1753, 1, 1);
            IsDtCreateDatetimeSpecified = false;
            ExportDateKey = -1;
            IsExportDateKeySpecified = false;
            ExportTimeKey = -1;
            IsExportTimeKeySpecified = false;
            LastProcDateKey = -1;
            IsLastProcDateKeySpecified = false;
            LastProcTimeKey = -1;
            IsLastProcTimeKeySpecified = false;
            DtLastProcDatetime = new DateTime(1753, 1, 1);
            IsDtLastProcDatetimeSpecified = false;
            LastProcStationKey = -1;
            IsLastProcStationKeySpecified = false;
            LastProcUserKey = -1;
            IsLastProcUserKeySpecified = false;
            ClassifiedDateKey = -1;
            IsClassifiedDateKeySpecified = false;
            ClassifiedTimeKey = -1;
            IsClassifiedTimeKeySpecified = false;
            DtLastClassDatetime = new DateTime(1753, 1, 1);
            IsDtLastClassDatetimeSpecified = false;
            ReviewedDateKey = -1;
            IsReviewedDateKeySpecified = false;
            ReviewedTimeKey = -1;
            IsReviewedTimeKeySpecified = false;
            DtLastReviewDatetime = new DateTime(1753, 1, 1);
            IsDtLastReviewDatetimeSpecified = false;
            ReviewUserKey = -1;
            IsReviewUserKeySpecified = false;
            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }

        /// <summary>
        /// Unlike the other columns, Key is a plain auto-property that raises no flag, and it is
        /// private, so SetKeyValue is the only way to set it from outside.
        /// </summary>
        private int Key { get; set; }
        /// <summary>
        /// Decides whether doc_key goes into the update parameters and into MapUpdateDataRow; its
        /// public setter lets a caller clear it after SetKeyValue.
        /// </summary>
        public bool IsKeySpecified { get; set; }

        public bool IsDocIdSpecified { get; set; }
        public string DocId
        {
            get { return _docId; }
            // The flag is raised on every assignment, even of null or of the value already held,
            // so SetNameColumnValue also marks doc_id for update.
            set { _docId = value; IsDocIdSpecified = true; }
        }

        /// <summary>
        /// Any Specified flag can be set or cleared directly, which adds the column to, or drops it
        /// from, the next update without touching its value.
        /// </summary>
        public bool IsInitialDocClassKeySpecified { get; set; }
        public int InitialDocClassKey
        {
            get { return _initialDocClassKey; }
            set { _initialDocClassKey = value; IsInitialDocClassKeySpecified = true; }
        }

        public bool IsDocClassKeySpecified { get; set; }
        public int DocClassKey
        {
            get { return _docClassKey; }
            set { _docClassKey = value; IsDocClassKeySpecified = true; }
        }

        public bool IsInitialTsfClassKeySpecified { get; set; }
        public int InitialTsfClassKey
        {
            get { return _initialTsfClassKey; }
            set { _initialTsfClassKey = value; IsInitialTsfClassKeySpecified = true; }
        }

        public bool IsTsfClassKeySpecified { get; set; }
        public int TsfClassKey
        {
            get { return _tsfClassKey; }
            set { _tsfClassKey = value; IsTsfClassKeySpecified = true; }
        }

        public bool IsFormTypeKeySpecified { get; set; }
        public int FormTypeKey
        {
            get { return _formTypeKey; }
            set { _formTypeKey = value; IsFormTypeKeySpecified = true; }
        }

        /// <summary>
        /// The flag tracks whether IsExported was assigned, not what it holds, so assigning false
        /// still sends is_exported in an update.
        /// </summary>
        public bool IsIsExportedSpecified { get; set; }
        public bool IsExported
        {
            get { return _isExported; }
            set { _isExported = value; IsIsExportedSpecified = true; }
        }

        public bool IsIsAggrSpecified { get; set; }
        public bool IsAggr
        {
            get { return _isAggr; }
            set { _isAggr = value; IsIsAggrSpecified = true; }
        }

        public bool IsGroupValueKeySpecified { get; set; }
        public int GroupValueKey
        {
            get { return _groupValueKey; }
            set { _groupValueKey = value; IsGroupValueKeySpecified = true; }
        }

        public bool IsCreateDateKeySpecified { get; set; }
        public int CreateDateKey
        {
            get { return _createDateKey; }
            set { _createDateKey = value; IsCreateDateKeySpecified = true; }
        }

        public bool IsCreateTimeKeySpecified { get; set; }
        public int CreateTimeKey
        {
            get { return _createTimeKey; }
            set { _createTimeKey = value; IsCreateTimeKeySpecified = true; }
        }

        public bool IsDtCreateDatetimeSpecified { get; set; }
        public DateTime DtCreateDatetime
        {
            get { return _dtCreateDatetime; }
            set { _dtCreateDatetime = value; IsDtCreateDatetimeSpecified = true; }
        }

        public bool IsExportDateKeySpecified { get; set; }
        public int ExportDateKey
        {
            get { return _exportDateKey; }
            set { _exportDateKey = value; IsExportDateKeySpecified = true; }
        }

        public bool IsExportTimeKeySpecified { get; set; }
        public int ExportTimeKey
        {
            get { return _exportTimeKey; }
            set { _exportTimeKey = value; IsExportTimeKeySpecified = true; }
        }

        public bool IsLastProcDateKeySpecified { get; set; }
        public int LastProcDateKey
        {
            get { return _lastProcDateKey; }
            set { _lastProcDateKey = value; IsLastProcDateKeySpecified = true; }
        }

        public bool IsLastProcTimeKeySpecified { get; set; }
        public int LastProcTimeKey
        {
            get { return _lastProcTimeKey; }
            set { _lastProcTimeKey = value; IsLastProcTimeKeySpecified = true; }
        }

        public bool IsDtLastProcDatetimeSpecified { get; set; }
        public DateTime DtLastProcDatetime
        {
            get { return _dtLastProcDatetime; }
            set { _dtLastProcDatetime = value; IsDtLastProcDatetimeSpecified = true; }
        }

        public bool IsLastProcStationKeySpecified { get; set; }
        public int LastProcStationKey
        {
            get { return _lastProcStationKey; }
            set { _lastProcStationKey = value; IsLastProcStationKeySpecified = true; }
        }

        public bool IsLastProcUserKeySpecified { get; set; }
        public int LastProcUserKey
        {
            get { return _lastProcUserKey; }
            set { _lastProcUserKey = value; IsLastProcUserKeySpecified = true; }
        }

        public bool IsClassifiedDateKeySpecified { get; set; }
        public int ClassifiedDateKey
        {
            get { return _classifiedDateKey; }
            set { _classifiedDateKey = value; IsClassifiedDateKeySpecified = true; }
        }

        public bool IsClassifiedTimeKeySpecified { get; set; }
        public int ClassifiedTimeKey
        {
            get { return _classifiedTimeKey; }
            set { _classifiedTimeKey = value; IsClassifiedTimeKeySpecified = true; }
        }

        public bool IsDtLastClassDatetimeSpecified { get; set; }
        public DateTime DtLastClassDatetime
        {
            get { return _dtLastClassDatetime; }
            set { _dtLastClassDatetime = value; IsDtLastClassDatetimeSpecified = true; }
        }

        public bool IsReviewedDateKeySpecified { get; set; }
        public int ReviewedDateKey
        {
            get { return _reviewedDateKey; }
            set { _reviewedDateKey = value; IsReviewedDateKeySpecified = true; }
        }

        public bool IsReviewedTimeKeySpecified { get; set; }
        public int ReviewedTimeKey
        {
            get { return _reviewedTimeKey; }
            set { _reviewedTimeKey = value; IsReviewedTimeKeySpecified = true; }
        }

        public bool IsDtLastReviewDatetimeSpecified { get; set; }
        public DateTime DtLastReviewDatetime
        {
            get { return _dtLastReviewDatetime; }
            set { _dtLastReviewDatetime = value; IsDtLastReviewDatetimeSpecified = true; }
        }

        public bool IsReviewUserKeySpecified { get; set; }
        public int ReviewUserKey
        {
            get { return _reviewUserKey; }
            set { _reviewUserKey = value; IsReviewUserKeySpecified = true; }
        }

        public bool IsEtlJobKeySpecified { get; set; }
        public int EtlJobKey
        {
            get { return _etlJobKey; }
            set { _etlJobKey = value; IsEtlJobKeySpecified = true; }
        }

        /// <summary>
        /// After this call GetKey returns the given key without reading the registry;
        /// SetKeyValue(-1), however, still sends GetKey to the registry, because -1 is its no-key
        /// marker.
        /// </summary>
        public void SetKeyValue(int key)
        {
            Key = key;
            IsKeySpecified = true;
        }

        /// <summary>
        /// The name column is doc_id, and GetKey uses this value as the registry lookup key.
        /// </summary>
        public string GetNameColumnValue()
        {
            return DocId;
        }

        public void SetNameColumnValue(string s)
        {
            // Goes through the DocId setter, so IsDocIdSpecified becomes true.
            DocId = s;
        }

        public string GetNameColumnName()
        {
            return "doc_id";
        }

        /// <summary>
        /// GetUpdateString compares parameter names against this to choose the where clause, so it
        /// must equal the name given to the key parameter in GetUpdateParameters.
        /// </summary>
        public string GetKeyColumnName()
        {
            return "doc_key";
        }

        public string GetTableName()
        {
            return "doc_dim";
        }

        /// <summary>
        /// The column list has to match the order of GetInsertParameters; the key is left out, so
        /// the database supplies it.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // Both lists hold 27 columns; the placeholders come from
            // provider.GetInsertParameterVarsString, so their form depends on the provider.
            return "insert into doc_dim (doc_id, initial_doc_class_key, doc_class_key, initial_tsf_class_key, tsf_class_key, form_type_key, is_exported, is_aggr, group_value_key, create_date_key, create_time_key, dt_create_datetime, export_date_key, export_time_key, last_proc_date_key, last_proc_time_key, dt_last_proc_datetime, last_proc_station_key, last_proc_user_key, classified_date_key, classified_time_key, dt_last_class_datetime, reviewed_date_key, reviewed_time_key, dt_last_review_datetime, review_user_key, etl_job_key) values (" +
                provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        /// <summary>
        /// Every column but the key is sent whether or not its flag is raised, so an unset column
        /// goes in with its constructor default, such as -1 for a key or 1753-01-01 for a date.
        /// </summary>
        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            List<IDataParameter> paramList = new List<IDataParameter>();
            paramList.Add(provider.CreateParameter("doc_id", DocId));
            paramList.Add(provider.CreateParameter("initial_doc_class_key", InitialDocClassKey));
            paramList.Add(provider.CreateParameter("doc_class_key", DocClassKey));
            paramList.Add(provider.CreateParameter("initial_tsf_class_key", InitialTsfClassKey));
            paramList.Add(provider.CreateParameter("tsf_class_key", TsfClassKey));
            paramList.Add(provider.CreateParameter("form_type_key", FormTypeKey));
            paramList.Add(provider.CreateParameter("is_exported", IsExported));
            paramList.Add(provider.CreateParameter("is_aggr", IsAggr));
            paramList.Add(provider.CreateParameter("group_value_key", GroupValueKey));
            paramList.Add(provider.CreateParameter("create_date_key", CreateDateKey));
            paramList.Add(provider.CreateParameter("create_time_key", CreateTimeKey));
            paramList.Add(provider.CreateParameter("dt_create_datetime", DtCreateDatetime));
            paramList.Add(provider.CreateParameter("export_date_key", ExportDateKey));
            paramList.Add(provider.CreateParameter("export_time_key", ExportTimeKey));
            paramList.Add(provider.CreateParameter("last_proc_date_key", LastProcDateKey));
            paramList.Add(provider.CreateParameter("last_proc_time_key", LastProcTimeKey));
            paramList.Add(provider.CreateParameter("dt_last_proc_datetime", DtLastProcDatetime));
            paramList.Add(provider.CreateParameter("last_proc_station_key", LastProcStationKey));
            paramList.Add(provider.CreateParameter("last_proc_user_key", LastProcUserKey));
            paramList.Add(provider.CreateParameter("classified_date_key", ClassifiedDateKey));
            paramList.Add(provider.CreateParameter("classified_time_key", ClassifiedTimeKey));
            paramList.Add(provider.CreateParameter("dt_last_class_datetime", DtLastClassDatetime));
            paramList.Add(provider.CreateParameter("reviewed_date_key", ReviewedDateKey));
            paramList.Add(provider.CreateParameter("reviewed_time_key", ReviewedTimeKey));
            paramList.Add(provider.CreateParameter("dt_last_review_datetime", DtLastReviewDatetime));
            paramList.Add(provider.CreateParameter("review_user_key", ReviewUserKey));
            paramList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            return paramList.ToArray();
        }

        /// <summary>
        /// Only specified values are returned, and the key comes last; GetUpdateString turns it
        /// into the where clause.
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            // Example: on a new instance after DocClassKey = 7 and SetKeyValue(42), the list holds
            // doc_class_key and then doc_key, and every other column is left out.
            List<IDataParameter> paramList = new List<IDataParameter>();
            if (IsDocIdSpecified)
                paramList.Add(provider.CreateParameter("doc_id", DocId));
            if (IsInitialDocClassKeySpecified)
                paramList.Add(provider.CreateParameter("initial_doc_class_key", InitialDocClassKey));
            if (IsDocClassKeySpecified)
                paramList.Add(provider.CreateParameter("doc_class_key", DocClassKey));
            if (IsInitialTsfClassKeySpecified)
                paramList.Add(provider.CreateParameter("initial_tsf_class_key", InitialTsfClassKey));
            if (IsTsfClassKeySpecified)
                paramList.Add(provider.CreateParameter("tsf_class_key", TsfClassKey));
            if (IsFormTypeKeySpecified)
                paramList.Add(provider.CreateParameter("form_type_key", FormTypeKey));
            if (IsIsExportedSpecified)
                paramList.Add(provider.CreateParameter("is_exported", IsExported));
            if (IsIsAggrSpecified)
                paramList.Add(provider.CreateParameter("is_aggr", IsAggr));
            if (IsGroupValueKeySpecified)
                paramList.Add(provider.CreateParameter("group_value_key", GroupValueKey));
            if (IsCreateDateKeySpecified)
                paramList.Add(provider.CreateParameter("create_date_key", CreateDateKey));
            if (IsCreateTimeKeySpecified)
                paramList.Add(provider.CreateParameter("create_time_key", CreateTimeKey));
            if (IsDtCreateDatetimeSpecified)
                paramList.Add(provider.CreateParameter("dt_create_datetime", DtCreateDatetime));
            if (IsExportDateKeySpecified)
                paramList.Add(provider.CreateParameter("export_date_key", ExportDateKey));
            if (IsExportTimeKeySpecified)
                paramList.Add(provider.CreateParameter("export_time_key", ExportTimeKey));
            if (IsLastProcDateKeySpecified)
                paramList.Add(provider.CreateParameter("last_proc_date_key", LastProcDateKey));
            if (IsLastProcTimeKeySpecified)
                paramList.Add(provider.CreateParameter("last_proc_time_key", LastProcTimeKey));
            if (IsDtLastProcDatetimeSpecified)
                paramList.Add(provider.CreateParameter("dt_last_proc_datetime", DtLastProcDatetime));
            if (IsLastProcStationKeySpecified)
                paramList.Add(provider.CreateParameter("last_proc_station_key", LastProcStationKey));
            if (IsLastProcUserKeySpecified)
                paramList.Add(provider.CreateParameter("last_proc_user_key", LastProcUserKey));
            if (IsClassifiedDateKeySpecified)
                paramList.Add(provider.CreateParameter("classified_date_key", ClassifiedDateKey));
            if (IsClassifiedTimeKeySpecified)
                paramList.Add(provider.CreateParameter("classified_time_key", ClassifiedTimeKey));
            if (IsDtLastClassDatetimeSpecified)
                paramList.Add(provider.CreateParameter("dt_last_class_datetime", DtLastClassDatetime));
            if (IsReviewedDateKeySpecified)
                paramList.Add(provider.CreateParameter("reviewed_date_key", ReviewedDateKey));
            if (IsReviewedTimeKeySpecified)
                paramList.Add(provider.CreateParameter("reviewed_time_key", ReviewedTimeKey));
            if (IsDtLastReviewDatetimeSpecified)
                paramList.Add(provider.CreateParameter("dt_last_review_datetime", DtLastReviewDatetime));
            if (IsReviewUserKeySpecified)
                paramList.Add(provider.CreateParameter("review_user_key", ReviewUserKey));
            if (IsEtlJobKeySpecified)
                paramList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            // GetUpdateString finds the key by its name, not by its place, so it is sent only when
            // IsKeySpecified is true.
            if (IsKeySpecified)
                paramList.Add(provider.CreateParameter("doc_key", Key));
            return paramList.ToArray();
        }

        /// <summary>
        /// Without a key parameter the where clause stays "1 = 2" and the update matches no rows.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // Example: parameters doc_class_key and doc_key give "update doc_dim set doc_class_key
            // = p," followed by " where doc_key = p ", where p is whatever the provider's
            // FormatParamPlaceHolder makes of each name.
            StringBuilder c = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            string where = " where 1 = 2 ";

            foreach (IDataParameter item in paramList)
            {
                // The parameter named doc_key becomes the where clause and every other parameter
                // becomes a set clause, each followed by a comma.
                if (item.ParameterName != GetKeyColumnName())
                    c.Append(item.ParameterName + " = " + provider.FormatParamPlaceHolder(item.ParameterName) + ",");
                else
                    where = string.Format(" where {0} = {1} ", item.ParameterName, provider.FormatParamPlaceHolder(item.ParameterName));
            }

            // Remove drops the last character, the comma after the final set clause, before the
            // where clause is appended.
            return c.ToString().Remove(c.Length - 1) + where;
        }

        /// <summary>
        /// An explicit key wins over the registry; a name not in the registry gives -1.
        /// </summary>
        public int GetKey()
        {
            // Any key other than -1 wins, including one that SetKeyValue wrote.
            if (Key != -1)
                return Key;
            // The search uses DocId, so a new instance whose DocId was never assigned is looked up
            // as "Not set".
            if (DimensionLookupRegistry.DocDimRegistry.ContainsKey(GetNameColumnValue()))
                return DimensionLookupRegistry.DocDimRegistry[GetNameColumnValue()];
            return -1;
        }

        /// <summary>
        /// Writes every column, including doc_key, which stays -1 unless SetKeyValue gave a key;
        /// the table needs the column names and types of CreateTableSchema.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow row = table.NewRow();
            row["doc_key"] = Key;
            // A null DocId is stored as DBNull.Value; every other column here is a value type and
            // can't be null.
            row["doc_id"] = (object)DocId ?? DBNull.Value;
            row["initial_doc_class_key"] = InitialDocClassKey;
            row["doc_class_key"] = DocClassKey;
            row["initial_tsf_class_key"] = InitialTsfClassKey;
            row["tsf_class_key"] = TsfClassKey;
            row["form_type_key"] = FormTypeKey;
            row["is_exported"] = IsExported;
            row["is_aggr"] = IsAggr;
            row["group_value_key"] = GroupValueKey;
            row["create_date_key"] = CreateDateKey;
            row["create_time_key"] = CreateTimeKey;
            row["dt_create_datetime"] = DtCreateDatetime;
            row["export_date_key"] = ExportDateKey;
            row["export_time_key"] = ExportTimeKey;
            row["last_proc_date_key"] = LastProcDateKey;
            row["last_proc_time_key"] = LastProcTimeKey;
            row["dt_last_proc_datetime"] = DtLastProcDatetime;
            row["last_proc_station_key"] = LastProcStationKey;
            row["last_proc_user_key"] = LastProcUserKey;
            row["classified_date_key"] = ClassifiedDateKey;
            row["classified_time_key"] = ClassifiedTimeKey;
            row["dt_last_class_datetime"] = DtLastClassDatetime;
            row["reviewed_date_key"] = ReviewedDateKey;
            row["reviewed_time_key"] = ReviewedTimeKey;
            row["dt_last_review_datetime"] = DtLastReviewDatetime;
            row["review_user_key"] = ReviewUserKey;
            row["etl_job_key"] = EtlJobKey;
            // The row joins the table only after every column is filled, so a table from
            // CreateTableSchemaWithConstraints checks the filled values and not the blanks of
            // NewRow.
            table.Rows.Add(row);
            return row;
        }

        /// <summary>
        /// Copies only the specified values; the other columns of the row keep theirs.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            // The row must already carry these columns; doc_key is overwritten only after
            // SetKeyValue or when the flag is raised directly.
            if (IsKeySpecified)
                row["doc_key"] = Key;
            if (IsDocIdSpecified)
                row["doc_id"] = (object)DocId ?? DBNull.Value;
            if (IsInitialDocClassKeySpecified)
                row["initial_doc_class_key"] = InitialDocClassKey;
            if (IsDocClassKeySpecified)
                row["doc_class_key"] = DocClassKey;
            if (IsInitialTsfClassKeySpecified)
                row["initial_tsf_class_key"] = InitialTsfClassKey;
            if (IsTsfClassKeySpecified)
                row["tsf_class_key"] = TsfClassKey;
            if (IsFormTypeKeySpecified)
                row["form_type_key"] = FormTypeKey;
            if (IsIsExportedSpecified)
                row["is_exported"] = IsExported;
            if (IsIsAggrSpecified)
                row["is_aggr"] = IsAggr;
            if (IsGroupValueKeySpecified)
                row["group_value_key"] = GroupValueKey;
            if (IsCreateDateKeySpecified)
                row["create_date_key"] = CreateDateKey;
            if (IsCreateTimeKeySpecified)
                row["create_time_key"] = CreateTimeKey;
            if (IsDtCreateDatetimeSpecified)
                row["dt_create_datetime"] = DtCreateDatetime;
            if (IsExportDateKeySpecified)
                row["export_date_key"] = ExportDateKey;
            if (IsExportTimeKeySpecified)
                row["export_time_key"] = ExportTimeKey;
            if (IsLastProcDateKeySpecified)
                row["last_proc_date_key"] = LastProcDateKey;
            if (IsLastProcTimeKeySpecified)
                row["last_proc_time_key"] = LastProcTimeKey;
            if (IsDtLastProcDatetimeSpecified)
                row["dt_last_proc_datetime"] = DtLastProcDatetime;
            if (IsLastProcStationKeySpecified)
                row["last_proc_station_key"] = LastProcStationKey;
            if (IsLastProcUserKeySpecified)
                row["last_proc_user_key"] = LastProcUserKey;
            if (IsClassifiedDateKeySpecified)
                row["classified_date_key"] = ClassifiedDateKey;
            if (IsClassifiedTimeKeySpecified)
                row["classified_time_key"] = ClassifiedTimeKey;
            if (IsDtLastClassDatetimeSpecified)
                row["dt_last_class_datetime"] = DtLastClassDatetime;
            if (IsReviewedDateKeySpecified)
                row["reviewed_date_key"] = ReviewedDateKey;
            if (IsReviewedTimeKeySpecified)
                row["reviewed_time_key"] = ReviewedTimeKey;
            if (IsDtLastReviewDatetimeSpecified)
                row["dt_last_review_datetime"] = DtLastReviewDatetime;
            if (IsReviewUserKeySpecified)
                row["review_user_key"] = ReviewUserKey;
            if (IsEtlJobKeySpecified)
                row["etl_job_key"] = EtlJobKey;
        }

        public DataTable CreateTableSchema()
        {
            // Starts from a fresh table already named doc_dim.
            return CreateTableSchema(new DataTable(GetTableName()));
        }

        /// <summary>
        /// Renames the given table to doc_dim and adds 28 columns, with doc_key first; Columns.Add
        /// throws if the table already holds a column of one of these names.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();
            // Column types follow the properties: int for keys, string for doc_id, bool for the
            // two flags and DateTime for the four dt_ columns.
            rv.Columns.Add("doc_key", typeof(int));
            rv.Columns.Add("doc_id", typeof(string));
            rv.Columns.Add("initial_doc_class_key", typeof(int));
            rv.Columns.Add("doc_class_key", typeof(int));
            rv.Columns.Add("initial_tsf_class_key", typeof(int));
            rv.Columns.Add("tsf_class_key", typeof(int));
            rv.Columns.Add("form_type_key", typeof(int));
            rv.Columns.Add("is_exported", typeof(bool));
            rv.Columns.Add("is_aggr", typeof(bool));
            rv.Columns.Add("group_value_key", typeof(int));
            rv.Columns.Add("create_date_key", typeof(int));
            rv.Columns.Add("create_time_key", typeof(int));
            rv.Columns.Add("dt_create_datetime", typeof(DateTime));
            rv.Columns.Add("export_date_key", typeof(int));
            rv.Columns.Add("export_time_key", typeof(int));
            rv.Columns.Add("last_proc_date_key", typeof(int));
            rv.Columns.Add("last_proc_time_key", typeof(int));
            rv.Columns.Add("dt_last_proc_datetime", typeof(DateTime));
            rv.Columns.Add("last_proc_station_key", typeof(int));
            rv.Columns.Add("last_proc_user_key", typeof(int));
            rv.Columns.Add("classified_date_key", typeof(int));
            rv.Columns.Add("classified_time_key", typeof(int));
            rv.Columns.Add("dt_last_class_datetime", typeof(DateTime));
            rv.Columns.Add("reviewed_date_key", typeof(int));
            rv.Columns.Add("reviewed_time_key", typeof(int));
            rv.Columns.Add("dt_last_review_datetime", typeof(DateTime));
            rv.Columns.Add("review_user_key", typeof(int));
            rv.Columns.Add("etl_job_key", typeof(int));
            return rv;
        }

        /// <summary>
        /// Every column, doc_key and doc_id included, refuses DBNull, so adding a row with a null
        /// in any column is rejected, including one whose DocId was null in MapNewDataRow.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable rv = CreateTableSchema();
            foreach (DataColumn column in rv.Columns)
            {
                column.AllowDBNull = false;
            }
            return rv;
        }

        /// <summary>
        /// Gives the same registry property that GetKey searches by doc_id.
        /// </summary>
        public IDictionary<string, int> GetRegistry()
        {
            return DimensionLookupRegistry.DocDimRegistry;
        }
    }
}
