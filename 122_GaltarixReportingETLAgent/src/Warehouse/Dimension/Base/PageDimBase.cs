/*
 * Holds one page_dim row in memory and turns it into SQL and DataTable rows. Each non-key column
 * has a backing field, a property whose setter marks it as specified, and an Is…Specified flag
 * that the constructor clears after filling defaults. Inserts send every column through
 * GetInsertString and GetInsertParameters. Updates send only flagged columns through
 * GetUpdateParameters and GetUpdateString, with page_key moved into the where clause. GetKey and
 * GetRegistry share the static page lookup in DimensionLookupRegistry, keyed by page_id, and the
 * schema and row-mapping methods let the same object fill in-memory tables.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    abstract class PageDimBase : IDimension
    {
        /// <summary>
        /// Backing fields for the tracked properties. Write them only through the properties,
        /// because assigning a field directly leaves its Is…Specified flag unchanged, and the
        /// column may then be left out of updates and row mapping.
        /// </summary>
        private string _pageId;
        private int _docKey;
        private int _batchKey;
        private DateTime _dtLastProcDatetime;
        private int _lastProcDateKey;
        private int _lastProcTimeKey;
        private DateTime _dtCreateDatetime;
        private int _createDateKey;
        private int _createTimeKey;
        private int _initialTsfClassKey;
        private int _tsfClassKey;
        private int _classifiedDateKey;
        private int _classifiedTimeKey;
        private DateTime _dtLastClassDatetime;
        private int _reviewedDateKey;
        private int _reviewedTimeKey;
        private int _reviewUserKey;
        private DateTime _dtLastReviewDatetime;
        private bool _isExported;
        private int _etlJobKey;

        /// <summary>
        /// Sets every property to a placeholder and then clears its flag: -1 for keys, "Not set"
        /// for page_id, a fixed early date for datetimes, and false for is_exported. Each pair must
        /// stay in this order. The setter flips the flag to true, so clearing first would leave
        /// every column marked as specified, and an update would overwrite all columns with these
        /// placeholders.
        /// </summary>
        public PageDimBase()
        {
            // -1 is the value GetKey treats as "no key assigned", so a fresh object falls back to
            // the registry lookup by page_id.
            this.Key = -1;
            this.IsKeySpecified = false;
            // The page_id default is a non-null placeholder. This lets MapNewDataRow add a row to
            // a table from CreateTableSchemaWithConstraints even if PageId was never set.
            this.PageId = "Not set";
            this.IsPageIdSpecified = false;
            this.DocKey = -1;
            this.IsDocKeySpecified = false;
            this.BatchKey = -1;
            this.IsBatchKeySpecified = false;
            // All four datetime columns share this default. MapNewDataRow and inserts write it as
            // is when the column was never set.
            this.DtLastProcDatetime = new DateTime(1753, 1, 1, 0, 0, 0);
            this.IsDtLastProcDatetimeSpecified = false;
            this.LastProcDateKey = -1;
            this.IsLastProcDateKeySpecified = false;
            this.LastProcTimeKey = -1;
            this.IsLastProcTimeKeySpecified = false;
            this.DtCreateDatetime = new DateTime(1753, 1, 1, 0, 0, 0);
            this.IsDtCreateDatetimeSpecified = false;
            this.CreateDateKey = -1;
            this.IsCreateDateKeySpecified = false;
            this.CreateTimeKey = -1;
            this.IsCreateTimeKeySpecified = false;
            this.InitialTsfClassKey = -1;
            this.IsInitialTsfClassKeySpecified = false;
            this.TsfClassKey = -1;
            this.IsTsfClassKeySpecified = false;
            this.ClassifiedDateKey = -1;
            this.IsClassifiedDateKeySpecified = false;
            this.ClassifiedTimeKey = -1;
            this.IsClassifiedTimeKeySpecified = false;
            this.DtLastClassDatetime = new DateTime(1753, 1, 1, 0, 0, 0);
            this.IsDtLastClassDatetimeSpecified = false;
            this.ReviewedDateKey = -1;
            this.IsReviewedDateKeySpecified = false;
            this.ReviewedTimeKey = -1;
            this.IsReviewedTimeKeySpecified = false;
            this.ReviewUserKey = -1;
            this.IsReviewUserKeySpecified = false;
            this.DtLastReviewDatetime = new DateTime(1753, 1, 1, 0, 0, 0);
            this.IsDtLastReviewDatetimeSpecified = false;
            this.IsExported = false;
            this.IsIsExportedSpecified = false;
            this.EtlJobKey = -1;
            this.IsEtlJobKeySpecified = false;
        }

        /// <summary>
        /// Surrogate key for page_key. From outside the class it can only be set through
        /// SetKeyValue. GetKey, GetUpdateParameters and both row mappers read it.
        /// </summary>
        private int Key { get; set; }
        /// <summary>
        /// Decides whether page_key goes into the update parameters, and so into the where clause,
        /// and into MapUpdateDataRow. It is set independently of the Key value itself.
        /// </summary>
        public bool IsKeySpecified { get; set; }
            
        // business logic key
        public string PageId
        {
            get { return this._pageId; }
            // Like every tracked setter below, assigning any value marks the column as specified,
            // even the current value or a default. The column is then included in the next update
            // and row mapping.
            set { this._pageId = value; IsPageIdSpecified = true; }
        }
        public bool IsPageIdSpecified { get; set; }

        // virtual key
        public int DocKey
        {
            get { return this._docKey; }
            set { this._docKey = value; IsDocKeySpecified = true; }
        }
        public bool IsDocKeySpecified { get; set; }

        // virtual key
        public int BatchKey
        {
            get { return this._batchKey; }
            set { this._batchKey = value; IsBatchKeySpecified = true; }
        }
        public bool IsBatchKeySpecified { get; set; }

        public DateTime DtLastProcDatetime
        {
            get { return this._dtLastProcDatetime; }
            set { this._dtLastProcDatetime = value; IsDtLastProcDatetimeSpecified = true; }
        }
        public bool IsDtLastProcDatetimeSpecified { get; set; }

        // virtual key
        public int LastProcDateKey
        {
            get { return this._lastProcDateKey; }
            set { this._lastProcDateKey = value; IsLastProcDateKeySpecified = true; }
        }
        public bool IsLastProcDateKeySpecified { get; set; }

        // virtual key
        public int LastProcTimeKey
        {
            get { return this._lastProcTimeKey; }
            set { this._lastProcTimeKey = value; IsLastProcTimeKeySpecified = true; }
        }
        public bool IsLastProcTimeKeySpecified { get; set; }

        public DateTime DtCreateDatetime
        {
            get { return this._dtCreateDatetime; }
            set { this._dtCreateDatetime = value; IsDtCreateDatetimeSpecified = true; }
        }
        public bool IsDtCreateDatetimeSpecified { get; set; }

        // virtual key
        public int CreateDateKey
        {
            get { return this._createDateKey; }
            set { this._createDateKey = value; IsCreateDateKeySpecified = true; }
        }
        public bool IsCreateDateKeySpecified { get; set; }

        // virtual key
        public int CreateTimeKey
        {
            get { return this._createTimeKey; }
            set { this._createTimeKey = value; IsCreateTimeKeySpecified = true; }
        }
        public bool IsCreateTimeKeySpecified { get; set; }

        // virtual key
        public int InitialTsfClassKey
        {
            get { return this._initialTsfClassKey; }
            set { this._initialTsfClassKey = value; IsInitialTsfClassKeySpecified = true; }
        }
        public bool IsInitialTsfClassKeySpecified { get; set; }

        // virtual key
        public int TsfClassKey
        {
            get { return this._tsfClassKey; }
            set { this._tsfClassKey = value; IsTsfClassKeySpecified = true; }
        }
        public bool IsTsfClassKeySpecified { get; set; }

        // virtual key
        public int ClassifiedDateKey
        {
            get { return this._classifiedDateKey; }
            set { this._classifiedDateKey = value; IsClassifiedDateKeySpecified = true; }
        }
        public bool IsClassifiedDateKeySpecified { get; set; }

        // virtual key
        public int ClassifiedTimeKey
        {
            get { return this._classifiedTimeKey; }
            set { this._classifiedTimeKey = value; IsClassifiedTimeKeySpecified = true; }
        }
        public bool IsClassifiedTimeKeySpecified { get; set; }

        public DateTime DtLastClassDatetime
        {
            get { return this._dtLastClassDatetime; }
            set { this._dtLastClassDatetime = value; IsDtLastClassDatetimeSpecified = true; }
        }
        public bool IsDtLastClassDatetimeSpecified { get; set; }

        // virtual key
        public int ReviewedDateKey
        {
            get { return this._reviewedDateKey; }
            set { this._reviewedDateKey = value; IsReviewedDateKeySpecified = true; }
        }
        public bool IsReviewedDateKeySpecified { get; set; }

        // virtual key
        public int ReviewedTimeKey
        {
            get { return this._reviewedTimeKey; }
            set { this._reviewedTimeKey = value; IsReviewedTimeKeySpecified = true; }
        }
        public bool IsReviewedTimeKeySpecified { get; set; }

        // virtual key
        public int ReviewUserKey
        {
            get { return this._reviewUserKey; }
            set { this._reviewUserKey = value; IsReviewUserKeySpecified = true; }
        }
        public bool IsReviewUserKeySpecified { get; set; }

        public DateTime DtLastReviewDatetime
        {
            get { return this._dtLastReviewDatetime; }
            set { this._dtLastReviewDatetime = value; IsDtLastReviewDatetimeSpecified = true; }
        }
        public bool IsDtLastReviewDatetimeSpecified { get; set; }

        public bool IsExported
        {
            get { return this._isExported; }
            set { this._isExported = value; IsIsExportedSpecified = true; }
        }
        public bool IsIsExportedSpecified { get; set; }

        public int EtlJobKey
        {
            get { return this._etlJobKey; }
            set { this._etlJobKey = value; IsEtlJobKeySpecified = true; }
        }
        public bool IsEtlJobKeySpecified { get; set; }

        /// <summary>
        /// Assigns the surrogate key and marks it specified, which adds page_key to the update
        /// parameters. Passing -1 still marks it specified, but GetKey then ignores it and consults
        /// the registry.
        /// </summary>
        public void SetKeyValue(int key)
        {
            this.Key = key;
            this.IsKeySpecified = true;
        }

        /// <summary>
        /// page_id is the name column. Its value is the lookup key into PageDimRegistry in GetKey,
        /// and setting it through SetNameColumnValue also raises IsPageIdSpecified.
        /// </summary>
        public string GetNameColumnValue()
        {
            return this.PageId;
        }

        public void SetNameColumnValue(string s)
        {
            this.PageId = s;
        }

        /// <summary>
        /// These names drive GetUpdateString: the table name heads the statement, and the key
        /// column name is how the key parameter is told apart from the set columns. They have to
        /// match the literal column names used throughout the class.
        /// </summary>
        public string GetNameColumnName()
        {
            return "page_id";
        }

        public string GetKeyColumnName()
        {
            return "page_key";
        }

        public string GetTableName()
        {
            return "page_dim";
        }

        /// <summary>
        /// Lists all twenty columns except page_key, which this insert leaves out. The values part
        /// is built by the provider from paramList, so the parameters are expected in the same
        /// column order that GetInsertParameters produces.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            return "insert into page_dim " +
                "(page_id, doc_key, batch_key, dt_last_proc_datetime, last_proc_date_key, last_proc_time_key, dt_create_datetime, create_date_key, create_time_key, initial_tsf_class_key, tsf_class_key, classified_date_key, classified_time_key, dt_last_class_datetime, reviewed_date_key, reviewed_time_key, review_user_key, dt_last_review_datetime, is_exported, etl_job_key) values (" + provider.GetInsertParameterVarsString(paramList) + ") "; 
        }

        /// <summary>
        /// Sends every column regardless of its specified flag, so unset columns are inserted with
        /// the constructor placeholders. The order mirrors the column list in GetInsertString.
        /// </summary>
        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            List<IDataParameter> rv = new List<IDataParameter>();
            rv.Add(provider.CreateParameter("page_id", this.PageId));
            rv.Add(provider.CreateParameter("doc_key", this.DocKey));
            rv.Add(provider.CreateParameter("batch_key", this.BatchKey));
            rv.Add(provider.CreateParameter("dt_last_proc_datetime", this.DtLastProcDatetime));
            rv.Add(provider.CreateParameter("last_proc_date_key", this.LastProcDateKey));
            rv.Add(provider.CreateParameter("last_proc_time_key", this.LastProcTimeKey));
            rv.Add(provider.CreateParameter("dt_create_datetime", this.DtCreateDatetime));
            rv.Add(provider.CreateParameter("create_date_key", this.CreateDateKey));
            rv.Add(provider.CreateParameter("create_time_key", this.CreateTimeKey));
            rv.Add(provider.CreateParameter("initial_tsf_class_key", this.InitialTsfClassKey));
            rv.Add(provider.CreateParameter("tsf_class_key", this.TsfClassKey));
            rv.Add(provider.CreateParameter("classified_date_key", this.ClassifiedDateKey));
            rv.Add(provider.CreateParameter("classified_time_key", this.ClassifiedTimeKey));
            rv.Add(provider.CreateParameter("dt_last_class_datetime", this.DtLastClassDatetime));
            rv.Add(provider.CreateParameter("reviewed_date_key", this.ReviewedDateKey));
            rv.Add(provider.CreateParameter("reviewed_time_key", this.ReviewedTimeKey));
            rv.Add(provider.CreateParameter("review_user_key", this.ReviewUserKey));
            rv.Add(provider.CreateParameter("dt_last_review_datetime", this.DtLastReviewDatetime));
            rv.Add(provider.CreateParameter("is_exported", this.IsExported));
            rv.Add(provider.CreateParameter("etl_job_key", this.EtlJobKey));
            return rv.ToArray();
        }

        /// <summary>
        /// Builds parameters only for columns whose flags are set, in a fixed column order.
        /// Example: after PageId = "p1", DocKey = 5 and SetKeyValue(42), the result is page_id,
        /// doc_key, page_key. Unset columns keep whatever the database row already holds.
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> rv = new List<IDataParameter>();
            if (this.IsPageIdSpecified)
            {
                rv.Add(provider.CreateParameter("page_id", this.PageId));
            }
            if (this.IsDocKeySpecified)
            {
                rv.Add(provider.CreateParameter("doc_key", this.DocKey));
            }
            if (this.IsBatchKeySpecified)
            {
                rv.Add(provider.CreateParameter("batch_key", this.BatchKey));
            }
            if (this.IsDtLastProcDatetimeSpecified)
            {
                rv.Add(provider.CreateParameter("dt_last_proc_datetime", this.DtLastProcDatetime));
            }
            if (this.IsLastProcDateKeySpecified)
            {
                rv.Add(provider.CreateParameter("last_proc_date_key", this.LastProcDateKey));
            }
            if (this.IsLastProcTimeKeySpecified)
            {
                rv.Add(provider.CreateParameter("last_proc_time_key", this.LastProcTimeKey));
            }
            if (this.IsDtCreateDatetimeSpecified)
            {
                rv.Add(provider.CreateParameter("dt_create_datetime", this.DtCreateDatetime));
            }
            if (this.IsCreateDateKeySpecified)
            {
                rv.Add(provider.CreateParameter("create_date_key", this.CreateDateKey));
            }
            if (this.IsCreateTimeKeySpecified)
            {
                rv.Add(provider.CreateParameter("create_time_key", this.CreateTimeKey));
            }
            if (this.IsInitialTsfClassKeySpecified)
            {
                rv.Add(provider.CreateParameter("initial_tsf_class_key", this.InitialTsfClassKey));
            }
            if (this.IsTsfClassKeySpecified)
            {
                rv.Add(provider.CreateParameter("tsf_class_key", this.TsfClassKey));
            }
            if (this.IsClassifiedDateKeySpecified)
            {
                rv.Add(provider.CreateParameter("classified_date_key", this.ClassifiedDateKey));
            }
            if (this.IsClassifiedTimeKeySpecified)
            {
                rv.Add(provider.CreateParameter("classified_time_key", this.ClassifiedTimeKey));
            }
            if (this.IsDtLastClassDatetimeSpecified)
            {
                rv.Add(provider.CreateParameter("dt_last_class_datetime", this.DtLastClassDatetime));
            }
            if (this.IsReviewedDateKeySpecified)
            {
                rv.Add(provider.CreateParameter("reviewed_date_key", this.ReviewedDateKey));
            }
            if (this.IsReviewedTimeKeySpecified)
            {
                rv.Add(provider.CreateParameter("reviewed_time_key", this.ReviewedTimeKey));
            }
            if (this.IsReviewUserKeySpecified)
            {
                rv.Add(provider.CreateParameter("review_user_key", this.ReviewUserKey));
            }
            if (this.IsDtLastReviewDatetimeSpecified)
            {
                rv.Add(provider.CreateParameter("dt_last_review_datetime", this.DtLastReviewDatetime));
            }
            if (this.IsIsExportedSpecified)
            {
                rv.Add(provider.CreateParameter("is_exported", this.IsExported));
            }
            if (this.IsEtlJobKeySpecified)
            {
                rv.Add(provider.CreateParameter("etl_job_key", this.EtlJobKey));
            }

            // The key parameter goes last. GetUpdateString recognises it by name rather than
            // position and turns it into the where clause.
            if (this.IsKeySpecified)
            {
                rv.Add(provider.CreateParameter("page_key", this.Key));
            }
            return rv.ToArray();
        }

        /// <summary>
        /// Turns each non-key parameter into a "column = placeholder," pair and the page_key
        /// parameter into the where clause, using the provider's placeholder format. Continuing the
        /// GetUpdateParameters example, it yields "update page_dim set page_id = P,doc_key = P
        /// where page_key = P", with each P being that parameter's formatted placeholder.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder rv = new StringBuilder(String.Format("update {0} set ", this.GetTableName()));
            // The default where clause is never true. When no page_key parameter is present, the
            // statement changes no rows instead of updating the whole table.
            string whereClause = String.Format(" where 1 = 2 ");
            foreach (IDataParameter p in paramList)
            {
                // Parameter names double as column names, so the key parameter is found by
                // comparing names.
                if (p.ParameterName != this.GetKeyColumnName())
                {
                    rv.Append(p.ParameterName + " = " + provider.FormatParamPlaceHolder(p.ParameterName) + ",");
                }
                else
                {
                    // Only the key parameter reaches the where clause, and its placeholder is
                    // bound by name like the set values.
                    whereClause = String.Format(" where {0} = {1} ", p.ParameterName, provider.FormatParamPlaceHolder(p.ParameterName));
                }
            }
            // Removes the trailing comma left by the last set pair before appending the where
            // clause.
            return rv.ToString().Remove(rv.Length - 1) + whereClause;
        }

        /// <summary>
        /// Resolves the surrogate key. A directly assigned key wins; otherwise page_id is looked up
        /// in the shared PageDimRegistry, and -1 means neither is known. Example: Key 42 returns
        /// 42, and Key -1 with page_id "p1" registered as 7 returns 7.
        /// </summary>
        public int GetKey()
        {
            if (this.Key != -1)
            {
                return this.Key;
            }
            else if (DimensionLookupRegistry.PageDimRegistry.ContainsKey(this.GetNameColumnValue()))
            {
                return DimensionLookupRegistry.PageDimRegistry[this.GetNameColumnValue()];
            }
            else
            {
                return -1;
            }
        }

        /// <summary>
        /// Creates a row with every column filled, placeholders included, adds it to the table and
        /// returns it. The table needs the columns from CreateTableSchema, because the DataRow
        /// indexer throws for an unknown column name.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow rv = table.NewRow();
            
            // page_key is written even when unset, so a new row carries -1 until a key is
            // assigned.
            rv["page_key"] = this.Key;
            rv["page_id"] = this.PageId;
            rv["doc_key"] = this.DocKey;
            rv["batch_key"] = this.BatchKey;
            rv["dt_last_proc_datetime"] = this.DtLastProcDatetime;
            rv["last_proc_date_key"] = this.LastProcDateKey;
            rv["last_proc_time_key"] = this.LastProcTimeKey;
            rv["dt_create_datetime"] = this.DtCreateDatetime;
            rv["create_date_key"] = this.CreateDateKey;
            rv["create_time_key"] = this.CreateTimeKey;
            rv["initial_tsf_class_key"] = this.InitialTsfClassKey;
            rv["tsf_class_key"] = this.TsfClassKey;
            rv["classified_date_key"] = this.ClassifiedDateKey;
            rv["classified_time_key"] = this.ClassifiedTimeKey;
            rv["dt_last_class_datetime"] = this.DtLastClassDatetime;
            rv["reviewed_date_key"] = this.ReviewedDateKey;
            rv["reviewed_time_key"] = this.ReviewedTimeKey;
            rv["review_user_key"] = this.ReviewUserKey;
            rv["dt_last_review_datetime"] = this.DtLastReviewDatetime;
            rv["is_exported"] = this.IsExported;
            rv["etl_job_key"] = this.EtlJobKey;

            // The row is added only after all values are set. With a table from
            // CreateTableSchemaWithConstraints, a null PageId makes this Add fail on the non-null
            // rule.
            table.Rows.Add(rv);
            return rv;
        }

        /// <summary>
        /// Copies only the specified columns onto an existing row and leaves the others untouched,
        /// matching the partial update built by GetUpdateParameters. Here page_key is written first
        /// rather than last.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            if (this.IsKeySpecified)
            {
                row["page_key"] = this.Key;
            }
            if (this.IsPageIdSpecified)
            {
                row["page_id"] = this.PageId;
            }
            if (this.IsDocKeySpecified)
            {
                row["doc_key"] = this.DocKey;
            }
            if (this.IsBatchKeySpecified)
            {
                row["batch_key"] = this.BatchKey;
            }
            if (this.IsDtLastProcDatetimeSpecified)
            {
                row["dt_last_proc_datetime"] = this.DtLastProcDatetime;
            }
            if (this.IsLastProcDateKeySpecified)
            {
                row["last_proc_date_key"] = this.LastProcDateKey;
            }
            if (this.IsLastProcTimeKeySpecified)
            {
                row["last_proc_time_key"] = this.LastProcTimeKey;
            }
            if (this.IsDtCreateDatetimeSpecified)
            {
                row["dt_create_datetime"] = this.DtCreateDatetime;
            }
            if (this.IsCreateDateKeySpecified)
            {
                row["create_date_key"] = this.CreateDateKey;
            }
            if (this.IsCreateTimeKeySpecified)
            {
                row["create_time_key"] = this.CreateTimeKey;
            }
            if (this.IsInitialTsfClassKeySpecified)
            {
                row["initial_tsf_class_key"] = this.InitialTsfClassKey;
            }
            if (this.IsTsfClassKeySpecified)
            {
                row["tsf_class_key"] = this.TsfClassKey;
            }
            if (this.IsClassifiedDateKeySpecified)
            {
                row["classified_date_key"] = this.ClassifiedDateKey;
            }
            if (this.IsClassifiedTimeKeySpecified)
            {
                row["classified_time_key"] = this.ClassifiedTimeKey;
            }
            if (this.IsDtLastClassDatetimeSpecified)
            {
                row["dt_last_class_datetime"] = this.DtLastClassDatetime;
            }
            if (this.IsReviewedDateKeySpecified)
            {
                row["reviewed_date_key"] = this.ReviewedDateKey;
            }
            if (this.IsReviewedTimeKeySpecified)
            {
                row["reviewed_time_key"] = this.ReviewedTimeKey;
            }
            if (this.IsReviewUserKeySpecified)
            {
                row["review_user_key"] = this.ReviewUserKey;
            }
            if (this.IsDtLastReviewDatetimeSpecified)
            {
                row["dt_last_review_datetime"] = this.DtLastReviewDatetime;
            }
            if (this.IsIsExportedSpecified)
            {
                row["is_exported"] = this.IsExported;
            }
            if (this.IsEtlJobKeySpecified)
            {
                row["etl_job_key"] = this.EtlJobKey;
            }
        }

        /// <summary>
        /// Builds an unconstrained page_dim table with page_key plus one column per tracked
        /// property.
        /// </summary>
        public DataTable CreateTableSchema()
        {
            DataTable rv = new DataTable(this.GetTableName());
            return this.CreateTableSchema(rv);
        }

        /// <summary>
        /// Renames the given table to page_dim and appends the columns. A table that already has
        /// any of these columns throws, since DataColumnCollection rejects duplicate names.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = this.GetTableName();

            // Column names and types must agree with what MapNewDataRow and MapUpdateDataRow
            // store. For example, is_exported takes a bool and every key column an Int32.
            rv.Columns.Add("page_key", typeof(Int32));
            rv.Columns.Add("page_id", typeof(string));
            rv.Columns.Add("doc_key", typeof(Int32));
            rv.Columns.Add("batch_key", typeof(Int32));
            rv.Columns.Add("dt_last_proc_datetime", typeof(DateTime));
            rv.Columns.Add("last_proc_date_key", typeof(Int32));
            rv.Columns.Add("last_proc_time_key", typeof(Int32));
            rv.Columns.Add("dt_create_datetime", typeof(DateTime));
            rv.Columns.Add("create_date_key", typeof(Int32));
            rv.Columns.Add("create_time_key", typeof(Int32));
            rv.Columns.Add("initial_tsf_class_key", typeof(Int32));
            rv.Columns.Add("tsf_class_key", typeof(Int32));
            rv.Columns.Add("classified_date_key", typeof(Int32));
            rv.Columns.Add("classified_time_key", typeof(Int32));
            rv.Columns.Add("dt_last_class_datetime", typeof(DateTime));
            rv.Columns.Add("reviewed_date_key", typeof(Int32));
            rv.Columns.Add("reviewed_time_key", typeof(Int32));
            rv.Columns.Add("review_user_key", typeof(Int32));
            rv.Columns.Add("dt_last_review_datetime", typeof(DateTime));
            rv.Columns.Add("is_exported", typeof(bool));
            rv.Columns.Add("etl_job_key", typeof(Int32));

            return rv;
        }

        /// <summary>
        /// Same columns as CreateTableSchema, but each one rejects DBNull, so a row can only be
        /// added once every column has a value. MapNewDataRow meets this as long as PageId is not
        /// null.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable rv = new DataTable(this.GetTableName());

            DataColumn pageKeyColumn = rv.Columns.Add("page_key", typeof(Int32));
            pageKeyColumn.AllowDBNull = false;
            DataColumn pageIdColumn = rv.Columns.Add("page_id", typeof(string));
            pageIdColumn.AllowDBNull = false;
            DataColumn docKeyColumn = rv.Columns.Add("doc_key", typeof(Int32));
            docKeyColumn.AllowDBNull = false;
            DataColumn batchKeyColumn = rv.Columns.Add("batch_key", typeof(Int32));
            batchKeyColumn.AllowDBNull = false;
            DataColumn dtLastProcDatetimeColumn = rv.Columns.Add("dt_last_proc_datetime", typeof(DateTime));
            dtLastProcDatetimeColumn.AllowDBNull = false;
            DataColumn lastProcDateKeyColumn = rv.Columns.Add("last_proc_date_key", typeof(Int32));
            lastProcDateKeyColumn.AllowDBNull = false;
            DataColumn lastProcTimeKeyColumn = rv.Columns.Add("last_proc_time_key", typeof(Int32));
            lastProcTimeKeyColumn.AllowDBNull = false;
            DataColumn dtCreateDatetimeColumn = rv.Columns.Add("dt_create_datetime", typeof(DateTime));
            dtCreateDatetimeColumn.AllowDBNull = false;
            DataColumn createDateKeyColumn = rv.Columns.Add("create_date_key", typeof(Int32));
            createDateKeyColumn.AllowDBNull = false;
            DataColumn createTimeKeyColumn = rv.Columns.Add("create_time_key", typeof(Int32));
            createTimeKeyColumn.AllowDBNull = false;
            DataColumn initialTsfClassKeyColumn = rv.Columns.Add("initial_tsf_class_key", typeof(Int32));
            initialTsfClassKeyColumn.AllowDBNull = false;
            DataColumn tsfClassKeyColumn = rv.Columns.Add("tsf_class_key", typeof(Int32));
            tsfClassKeyColumn.AllowDBNull = false;
            DataColumn classifiedDateKeyColumn = rv.Columns.Add("classified_date_key", typeof(Int32));
            classifiedDateKeyColumn.AllowDBNull = false;
            DataColumn classifiedTimeKeyColumn = rv.Columns.Add("classified_time_key", typeof(Int32));
            classifiedTimeKeyColumn.AllowDBNull = false;
            DataColumn dtLastClassDatetimeColumn = rv.Columns.Add("dt_last_class_datetime", typeof(DateTime));
            dtLastClassDatetimeColumn.AllowDBNull = false;
            DataColumn reviewedDateKeyColumn = rv.Columns.Add("reviewed_date_key", typeof(Int32));
            reviewedDateKeyColumn.AllowDBNull = false;
            DataColumn reviewedTimeKeyColumn = rv.Columns.Add("reviewed_time_key", typeof(Int32));
            reviewedTimeKeyColumn.AllowDBNull = false;
            DataColumn reviewUserKeyColumn = rv.Columns.Add("review_user_key", typeof(Int32));
            reviewUserKeyColumn.AllowDBNull = false;
            DataColumn dtLastReviewDatetimeColumn = rv.Columns.Add("dt_last_review_datetime", typeof(DateTime));
            dtLastReviewDatetimeColumn.AllowDBNull = false;
            DataColumn isExportedColumn = rv.Columns.Add("is_exported", typeof(bool));
            isExportedColumn.AllowDBNull = false;
            DataColumn etlJobKeyColumn = rv.Columns.Add("etl_job_key", typeof(Int32));
            etlJobKeyColumn.AllowDBNull = false;

            return rv;
        }

        /// <summary>
        /// Exposes the same static dictionary GetKey reads, so entries added through it are seen by
        /// the key lookup of every page dimension instance.
        /// </summary>
        public IDictionary<string, int> GetRegistry()
        {
            return DimensionLookupRegistry.PageDimRegistry;
        }
    }
}
