/*
 * Holds one batch_dim row of 24 data columns plus the batch_key surrogate key, and moves it
 * between property values, parameterised insert and update SQL, and DataTable rows. Every column
 * property has a backing field and an Is...Specified flag that its setter raises. Inserts and
 * MapNewDataRow write every column, while GetUpdateParameters and MapUpdateDataRow take only the
 * flagged ones. GetUpdateString consumes GetUpdateParameters' list, turning batch_key into the
 * where clause and the other items into set pairs. The key is private and reachable only through
 * SetKeyValue; while it is -1, GetKey looks up batch_id in the static batch registry that
 * GetRegistry exposes.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    /// <summary>
    /// A batch_dim row: one batch, keyed by its batch id, with its class, state, priority and the
    /// dates, stations, users and modules of its creation, export, deletion and last processing.
    /// </summary>
    internal class BatchDim : IDimension
    {
        /// <summary>
        /// Not the name column: GetNameColumnValue returns the batch id, so registry lookups never
        /// use this value.
        /// </summary>
        private string _batchName;
        /// <summary>
        /// Name column value. GetKey uses it as the registry lookup key, and a fresh object holds
        /// "Not set" here.
        /// </summary>
        private string _batchId;
        /// <summary>
        /// This field and the twelve key fields after it, plus _nextModKey and _batchClassKey, are
        /// ints that the constructor sets to -1.
        /// </summary>
        private int _createDateKey;
        private int _createTimeKey;
        private int _exportDateKey;
        private int _exportTimeKey;
        private int _deleteDateKey;
        private int _deleteTimeKey;
        private int _lastProcDateKey;
        private int _lastProcTimeKey;
        private int _createStationKey;
        private int _createUserKey;
        private int _lastProcStationKey;
        private int _lastProcUserKey;
        private int _lastProcModKey;
        /// <summary>
        /// The only DateTime column of the row, which defaults to 1 January 1753.
        /// </summary>
        private DateTime _dtLastProcDatetime;
        private int _nextModKey;
        /// <summary>
        /// _batchState and _batchPriority default to 0, not the -1 used by the key fields.
        /// </summary>
        private int _batchState;
        private int _batchClassKey;
        private int _batchPriority;
        private string _batchDescr;
        /// <summary>
        /// The two bool columns default to false. Their flags are IsIsExportedSpecified and
        /// IsIsDeletedSpecified, not these fields.
        /// </summary>
        private bool _isExported;
        private bool _isDeleted;
        private int _etlJobKey;

        /// <summary>
        /// Each default is assigned through its setter and its flag cleared afterwards, so a new
        /// instance has no column marked as specified.
        /// </summary>
        public BatchDim()
        {
            // Key is an auto-property without flag logic, so its flag is cleared by hand; GetKey
            // treats -1 as no key.
            Key = -1;
            IsKeySpecified = false;
            BatchName = null;
            IsBatchNameSpecified = false;
            // Each default below goes through its setter and is then unflagged. Reversing any pair
            // would leave that column flagged, and its default would be written by every update.
            BatchId = "Not set";
            IsBatchIdSpecified = false;
            // These thirteen key properties, through LastProcModKey, all start at -1.
            CreateDateKey = -1;
            IsCreateDateKeySpecified = false;
            CreateTimeKey = -1;
            IsCreateTimeKeySpecified = false;
            ExportDateKey = -1;
            IsExportDateKeySpecified = false;
            ExportTimeKey = -1;
            IsExportTimeKeySpecified = false;
            DeleteDateKey = -1;
            IsDeleteDateKeySpecified = false;
            DeleteTimeKey = -1;
            IsDeleteTimeKeySpecified = false;
            LastProcDateKey = -1;
            IsLastProcDateKeySpecified = false;
            LastProcTimeKey = -1;
            IsLastProcTimeKeySpecified = false;
            CreateStationKey = -1;
            IsCreateStationKeySpecified = false;
            CreateUserKey = -1;
            IsCreateUserKeySpecified = false;
            LastProcStationKey = -1;
            IsLastProcStationKeySpecified = false;
            LastProcUserKey = -1;
            IsLastProcUserKeySpecified = false;
            LastProcModKey = -1;
            IsLastProcModKeySpecified = false;
            // Default for the only date column; the next line unflags it.
            DtLastProcDatetime = new DateTime(1753, 1, 1);
            IsDtLastProcDatetimeSpecified = false;
            NextModKey = -1;
            IsNextModKeySpecified = false;
            // State and priority start at 0 instead of -1, so an untouched object inserts 0 for
            // both.
            BatchState = 0;
            IsBatchStateSpecified = false;
            BatchClassKey = -1;
            IsBatchClassKeySpecified = false;
            BatchPriority = 0;
            IsBatchPrioritySpecified = false;
            BatchDescr = null;
            IsBatchDescrSpecified = false;
            // Assigning false still raises the flag through the setter; only the next line keeps
            // the column out of updates.
            IsExported = false;
            IsIsExportedSpecified = false;
            IsDeleted = false;
            IsIsDeletedSpecified = false;
            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }

        /// <summary>
        /// Private, so only SetKeyValue can change it from outside. It is omitted from inserts, but
        /// MapNewDataRow copies it even when it is -1.
        /// </summary>
        private int Key { get; set; }
        public bool IsKeySpecified { get; set; }

        public bool IsBatchNameSpecified { get; set; }
        public string BatchName
        {
            get { return _batchName; }
            set { _batchName = value; IsBatchNameSpecified = true; }
        }

        public bool IsBatchIdSpecified { get; set; }
        public string BatchId
        {
            get { return _batchId; }
            set { _batchId = value; IsBatchIdSpecified = true; }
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

        public bool IsDeleteDateKeySpecified { get; set; }
        public int DeleteDateKey
        {
            get { return _deleteDateKey; }
            set { _deleteDateKey = value; IsDeleteDateKeySpecified = true; }
        }

        public bool IsDeleteTimeKeySpecified { get; set; }
        public int DeleteTimeKey
        {
            get { return _deleteTimeKey; }
            set { _deleteTimeKey = value; IsDeleteTimeKeySpecified = true; }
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

        public bool IsCreateStationKeySpecified { get; set; }
        public int CreateStationKey
        {
            get { return _createStationKey; }
            set { _createStationKey = value; IsCreateStationKeySpecified = true; }
        }

        public bool IsCreateUserKeySpecified { get; set; }
        public int CreateUserKey
        {
            get { return _createUserKey; }
            set { _createUserKey = value; IsCreateUserKeySpecified = true; }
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

        public bool IsLastProcModKeySpecified { get; set; }
        public int LastProcModKey
        {
            get { return _lastProcModKey; }
            set { _lastProcModKey = value; IsLastProcModKeySpecified = true; }
        }

        public bool IsDtLastProcDatetimeSpecified { get; set; }
        public DateTime DtLastProcDatetime
        {
            get { return _dtLastProcDatetime; }
            set { _dtLastProcDatetime = value; IsDtLastProcDatetimeSpecified = true; }
        }

        public bool IsNextModKeySpecified { get; set; }
        public int NextModKey
        {
            get { return _nextModKey; }
            set { _nextModKey = value; IsNextModKeySpecified = true; }
        }

        public bool IsBatchStateSpecified { get; set; }
        public int BatchState
        {
            get { return _batchState; }
            set { _batchState = value; IsBatchStateSpecified = true; }
        }

        public bool IsBatchClassKeySpecified { get; set; }
        public int BatchClassKey
        {
            get { return _batchClassKey; }
            set { _batchClassKey = value; IsBatchClassKeySpecified = true; }
        }

        public bool IsBatchPrioritySpecified { get; set; }
        public int BatchPriority
        {
            get { return _batchPriority; }
            set { _batchPriority = value; IsBatchPrioritySpecified = true; }
        }

        public bool IsBatchDescrSpecified { get; set; }
        public string BatchDescr
        {
            get { return _batchDescr; }
            set { _batchDescr = value; IsBatchDescrSpecified = true; }
        }

        /// <summary>
        /// The flag name doubles the Is prefix because IsExported is a real bool column value, not
        /// a flag; don't mix up the two.
        /// </summary>
        public bool IsIsExportedSpecified { get; set; }
        public bool IsExported
        {
            get { return _isExported; }
            set { _isExported = value; IsIsExportedSpecified = true; }
        }

        /// <summary>
        /// IsDeleted is likewise column data, and IsIsDeletedSpecified is its flag.
        /// </summary>
        public bool IsIsDeletedSpecified { get; set; }
        public bool IsDeleted
        {
            get { return _isDeleted; }
            set { _isDeleted = value; IsIsDeletedSpecified = true; }
        }

        public bool IsEtlJobKeySpecified { get; set; }
        public int EtlJobKey
        {
            get { return _etlJobKey; }
            set { _etlJobKey = value; IsEtlJobKeySpecified = true; }
        }

        /// <summary>
        /// Sets the flag even for -1. GetUpdateParameters then adds a batch_key parameter, while
        /// GetKey, which checks only the value, still goes to the registry.
        /// </summary>
        public void SetKeyValue(int key)
        {
            Key = key;
            IsKeySpecified = true;
        }

        public string GetNameColumnValue()
        {
            // The batch id, not BatchName, is what GetKey and the registry identify a batch by.
            return BatchId;
        }

        public void SetNameColumnValue(string s)
        {
            BatchId = s;
        }

        public string GetNameColumnName()
        {
            return "batch_id";
        }

        public string GetKeyColumnName()
        {
            return "batch_key";
        }

        public string GetTableName()
        {
            return "batch_dim";
        }

        /// <summary>
        /// The column list has to match the order of GetInsertParameters; the key is left out, so
        /// the database supplies it.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // The 24 column names must match GetInsertParameters in both count and order, since
            // the values list is built from paramList. A new column needs this list,
            // GetInsertParameters, GetUpdateParameters, both row mappers and CreateTableSchema
            // changed together.
            return "insert into batch_dim (batch_name, batch_id, create_date_key, create_time_key, export_date_key, export_time_key, delete_date_key, delete_time_key, last_proc_date_key, last_proc_time_key, create_station_key, create_user_key, last_proc_station_key, last_proc_user_key, last_proc_mod_key, dt_last_proc_datetime, next_mod_key, batch_state, batch_class_key, batch_priority, batch_descr, is_exported, is_deleted, etl_job_key) values (" +
                provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            // All 24 columns are added regardless of flags. An untouched object inserts "Not set"
            // for batch_id, null for both strings, -1 for every key, 0 for state and priority, 1
            // January 1753 and false for both bools.
            List<IDataParameter> paramList = new List<IDataParameter>();
            paramList.Add(provider.CreateParameter("batch_name", BatchName));
            paramList.Add(provider.CreateParameter("batch_id", BatchId));
            paramList.Add(provider.CreateParameter("create_date_key", CreateDateKey));
            paramList.Add(provider.CreateParameter("create_time_key", CreateTimeKey));
            paramList.Add(provider.CreateParameter("export_date_key", ExportDateKey));
            paramList.Add(provider.CreateParameter("export_time_key", ExportTimeKey));
            paramList.Add(provider.CreateParameter("delete_date_key", DeleteDateKey));
            paramList.Add(provider.CreateParameter("delete_time_key", DeleteTimeKey));
            paramList.Add(provider.CreateParameter("last_proc_date_key", LastProcDateKey));
            paramList.Add(provider.CreateParameter("last_proc_time_key", LastProcTimeKey));
            paramList.Add(provider.CreateParameter("create_station_key", CreateStationKey));
            paramList.Add(provider.CreateParameter("create_user_key", CreateUserKey));
            paramList.Add(provider.CreateParameter("last_proc_station_key", LastProcStationKey));
            paramList.Add(provider.CreateParameter("last_proc_user_key", LastProcUserKey));
            paramList.Add(provider.CreateParameter("last_proc_mod_key", LastProcModKey));
            paramList.Add(provider.CreateParameter("dt_last_proc_datetime", DtLastProcDatetime));
            paramList.Add(provider.CreateParameter("next_mod_key", NextModKey));
            paramList.Add(provider.CreateParameter("batch_state", BatchState));
            paramList.Add(provider.CreateParameter("batch_class_key", BatchClassKey));
            paramList.Add(provider.CreateParameter("batch_priority", BatchPriority));
            paramList.Add(provider.CreateParameter("batch_descr", BatchDescr));
            paramList.Add(provider.CreateParameter("is_exported", IsExported));
            paramList.Add(provider.CreateParameter("is_deleted", IsDeleted));
            paramList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            return paramList.ToArray();
        }

        /// <summary>
        /// Only specified values are returned, and the key comes last; GetUpdateString turns it
        /// into the where clause.
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            // Example: after BatchState = 3 and SetKeyValue(40), only two parameters come back,
            // batch_state and then batch_key.
            List<IDataParameter> paramList = new List<IDataParameter>();
            if (IsBatchNameSpecified)
                paramList.Add(provider.CreateParameter("batch_name", BatchName));
            if (IsBatchIdSpecified)
                paramList.Add(provider.CreateParameter("batch_id", BatchId));
            if (IsCreateDateKeySpecified)
                paramList.Add(provider.CreateParameter("create_date_key", CreateDateKey));
            if (IsCreateTimeKeySpecified)
                paramList.Add(provider.CreateParameter("create_time_key", CreateTimeKey));
            if (IsExportDateKeySpecified)
                paramList.Add(provider.CreateParameter("export_date_key", ExportDateKey));
            if (IsExportTimeKeySpecified)
                paramList.Add(provider.CreateParameter("export_time_key", ExportTimeKey));
            if (IsDeleteDateKeySpecified)
                paramList.Add(provider.CreateParameter("delete_date_key", DeleteDateKey));
            if (IsDeleteTimeKeySpecified)
                paramList.Add(provider.CreateParameter("delete_time_key", DeleteTimeKey));
            if (IsLastProcDateKeySpecified)
                paramList.Add(provider.CreateParameter("last_proc_date_key", LastProcDateKey));
            if (IsLastProcTimeKeySpecified)
                paramList.Add(provider.CreateParameter("last_proc_time_key", LastProcTimeKey));
            if (IsCreateStationKeySpecified)
                paramList.Add(provider.CreateParameter("create_station_key", CreateStationKey));
            if (IsCreateUserKeySpecified)
                paramList.Add(provider.CreateParameter("create_user_key", CreateUserKey));
            if (IsLastProcStationKeySpecified)
                paramList.Add(provider.CreateParameter("last_proc_station_key", LastProcStationKey));
            if (IsLastProcUserKeySpecified)
                paramList.Add(provider.CreateParameter("last_proc_user_key", LastProcUserKey));
            if (IsLastProcModKeySpecified)
                paramList.Add(provider.CreateParameter("last_proc_mod_key", LastProcModKey));
            if (IsDtLastProcDatetimeSpecified)
                paramList.Add(provider.CreateParameter("dt_last_proc_datetime", DtLastProcDatetime));
            // Like every column above it, NextModKey is skipped unless its setter ran after
            // construction, so an unflagged column keeps its stored database value.
            if (IsNextModKeySpecified)
                paramList.Add(provider.CreateParameter("next_mod_key", NextModKey));
            if (IsBatchStateSpecified)
                paramList.Add(provider.CreateParameter("batch_state", BatchState));
            if (IsBatchClassKeySpecified)
                paramList.Add(provider.CreateParameter("batch_class_key", BatchClassKey));
            if (IsBatchPrioritySpecified)
                paramList.Add(provider.CreateParameter("batch_priority", BatchPriority));
            if (IsBatchDescrSpecified)
                paramList.Add(provider.CreateParameter("batch_descr", BatchDescr));
            if (IsIsExportedSpecified)
                paramList.Add(provider.CreateParameter("is_exported", IsExported));
            if (IsIsDeletedSpecified)
                paramList.Add(provider.CreateParameter("is_deleted", IsDeleted));
            if (IsEtlJobKeySpecified)
                paramList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            // The key is appended last. GetUpdateString checks every item by name, so its position
            // only keeps the set pairs in column order.
            if (IsKeySpecified)
                paramList.Add(provider.CreateParameter("batch_key", Key));
            return paramList.ToArray();
        }

        /// <summary>
        /// Without a key parameter the where clause stays "1 = 2" and the update matches no rows.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder c = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            string where = " where 1 = 2 ";

            // For the example above, the loop builds "update batch_dim set batch_state =
            // placeholder," and sets where to " where batch_key = placeholder ".
            foreach (IDataParameter item in paramList)
            {
                // batch_key is identified only by a ParameterName equal to "batch_key", so the
                // provider's parameters must keep the names passed to CreateParameter.
                if (item.ParameterName != GetKeyColumnName())
                    c.Append(item.ParameterName + " = " + provider.FormatParamPlaceHolder(item.ParameterName) + ",");
                else
                    where = string.Format(" where {0} = {1} ", item.ParameterName, provider.FormatParamPlaceHolder(item.ParameterName));
            }

            // Remove takes off the last character of the set part, the comma after the final pair,
            // before the where clause is appended.
            return c.ToString().Remove(c.Length - 1) + where;
        }

        /// <summary>
        /// An explicit key wins over the registry; a name not in the registry gives -1.
        /// </summary>
        public int GetKey()
        {
            // Example: with Key at -1 and the registry mapping this batch id to 21, the result is
            // 21. After SetKeyValue(40) the result is 40, whatever the registry holds.
            if (Key != -1)
                return Key;
            // The lookup is by batch id, so two objects with the same batch id and no key get the
            // same batch_key.
            if (DimensionLookupRegistry.BatchDimRegistry.ContainsKey(GetNameColumnValue()))
                return DimensionLookupRegistry.BatchDimRegistry[GetNameColumnValue()];
            return -1;
        }

        public DataRow MapNewDataRow(DataTable table)
        {
            // NewRow follows the table's schema, so the table needs the 25 columns from
            // CreateTableSchema; the indexers below throw on any missing name.
            DataRow row = table.NewRow();
            // Written as held, so a row built before SetKeyValue carries -1 in batch_key.
            row["batch_key"] = Key;
            // Assigning plain null to a DataRow cell throws, so batch_name, batch_id and
            // batch_descr store DBNull.Value when null.
            row["batch_name"] = (object)BatchName ?? DBNull.Value;
            row["batch_id"] = (object)BatchId ?? DBNull.Value;
            row["create_date_key"] = CreateDateKey;
            row["create_time_key"] = CreateTimeKey;
            row["export_date_key"] = ExportDateKey;
            row["export_time_key"] = ExportTimeKey;
            row["delete_date_key"] = DeleteDateKey;
            row["delete_time_key"] = DeleteTimeKey;
            row["last_proc_date_key"] = LastProcDateKey;
            row["last_proc_time_key"] = LastProcTimeKey;
            row["create_station_key"] = CreateStationKey;
            row["create_user_key"] = CreateUserKey;
            row["last_proc_station_key"] = LastProcStationKey;
            row["last_proc_user_key"] = LastProcUserKey;
            row["last_proc_mod_key"] = LastProcModKey;
            // Value types such as the key ints, the date and the two bools are copied directly and
            // are never DBNull.
            row["dt_last_proc_datetime"] = DtLastProcDatetime;
            row["next_mod_key"] = NextModKey;
            row["batch_state"] = BatchState;
            row["batch_class_key"] = BatchClassKey;
            row["batch_priority"] = BatchPriority;
            row["batch_descr"] = (object)BatchDescr ?? DBNull.Value;
            row["is_exported"] = IsExported;
            row["is_deleted"] = IsDeleted;
            row["etl_job_key"] = EtlJobKey;
            // The row is attached to the table before it is returned, so each call adds one row.
            table.Rows.Add(row);
            return row;
        }

        /// <summary>
        /// Copies only the specified values; the other columns of the row keep theirs.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            // Used on a row that already exists: unflagged columns keep their current values, and
            // batch_key changes only after SetKeyValue.
            if (IsKeySpecified)
                row["batch_key"] = Key;
            if (IsBatchNameSpecified)
                row["batch_name"] = (object)BatchName ?? DBNull.Value;
            if (IsBatchIdSpecified)
                row["batch_id"] = (object)BatchId ?? DBNull.Value;
            if (IsCreateDateKeySpecified)
                row["create_date_key"] = CreateDateKey;
            if (IsCreateTimeKeySpecified)
                row["create_time_key"] = CreateTimeKey;
            if (IsExportDateKeySpecified)
                row["export_date_key"] = ExportDateKey;
            if (IsExportTimeKeySpecified)
                row["export_time_key"] = ExportTimeKey;
            if (IsDeleteDateKeySpecified)
                row["delete_date_key"] = DeleteDateKey;
            if (IsDeleteTimeKeySpecified)
                row["delete_time_key"] = DeleteTimeKey;
            if (IsLastProcDateKeySpecified)
                row["last_proc_date_key"] = LastProcDateKey;
            if (IsLastProcTimeKeySpecified)
                row["last_proc_time_key"] = LastProcTimeKey;
            if (IsCreateStationKeySpecified)
                row["create_station_key"] = CreateStationKey;
            if (IsCreateUserKeySpecified)
                row["create_user_key"] = CreateUserKey;
            if (IsLastProcStationKeySpecified)
                row["last_proc_station_key"] = LastProcStationKey;
            if (IsLastProcUserKeySpecified)
                row["last_proc_user_key"] = LastProcUserKey;
            if (IsLastProcModKeySpecified)
                row["last_proc_mod_key"] = LastProcModKey;
            if (IsDtLastProcDatetimeSpecified)
                row["dt_last_proc_datetime"] = DtLastProcDatetime;
            if (IsNextModKeySpecified)
                row["next_mod_key"] = NextModKey;
            if (IsBatchStateSpecified)
                row["batch_state"] = BatchState;
            if (IsBatchClassKeySpecified)
                row["batch_class_key"] = BatchClassKey;
            if (IsBatchPrioritySpecified)
                row["batch_priority"] = BatchPriority;
            // batch_descr is the third string column, and like the other two it stores
            // DBNull.Value when null.
            if (IsBatchDescrSpecified)
                row["batch_descr"] = (object)BatchDescr ?? DBNull.Value;
            if (IsIsExportedSpecified)
                row["is_exported"] = IsExported;
            if (IsIsDeletedSpecified)
                row["is_deleted"] = IsDeleted;
            if (IsEtlJobKeySpecified)
                row["etl_job_key"] = EtlJobKey;
        }

        public DataTable CreateTableSchema()
        {
            return CreateTableSchema(new DataTable(GetTableName()));
        }

        public DataTable CreateTableSchema(DataTable rv)
        {
            // The table is renamed to batch_dim and gets 25 columns in the same order as
            // MapNewDataRow. A table that already has any of these names makes Add throw
            // DuplicateNameException.
            rv.TableName = GetTableName();
            rv.Columns.Add("batch_key", typeof(int));
            rv.Columns.Add("batch_name", typeof(string));
            rv.Columns.Add("batch_id", typeof(string));
            rv.Columns.Add("create_date_key", typeof(int));
            rv.Columns.Add("create_time_key", typeof(int));
            rv.Columns.Add("export_date_key", typeof(int));
            rv.Columns.Add("export_time_key", typeof(int));
            rv.Columns.Add("delete_date_key", typeof(int));
            rv.Columns.Add("delete_time_key", typeof(int));
            rv.Columns.Add("last_proc_date_key", typeof(int));
            rv.Columns.Add("last_proc_time_key", typeof(int));
            rv.Columns.Add("create_station_key", typeof(int));
            rv.Columns.Add("create_user_key", typeof(int));
            rv.Columns.Add("last_proc_station_key", typeof(int));
            rv.Columns.Add("last_proc_user_key", typeof(int));
            rv.Columns.Add("last_proc_mod_key", typeof(int));
            rv.Columns.Add("dt_last_proc_datetime", typeof(DateTime));
            rv.Columns.Add("next_mod_key", typeof(int));
            rv.Columns.Add("batch_state", typeof(int));
            rv.Columns.Add("batch_class_key", typeof(int));
            rv.Columns.Add("batch_priority", typeof(int));
            rv.Columns.Add("batch_descr", typeof(string));
            // is_exported and is_deleted are typed bool, matching the values the row mappers
            // write.
            rv.Columns.Add("is_exported", typeof(bool));
            rv.Columns.Add("is_deleted", typeof(bool));
            rv.Columns.Add("etl_job_key", typeof(int));
            return rv;
        }

        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable rv = CreateTableSchema();
            foreach (DataColumn column in rv.Columns)
            {
                // After this, batch_name, batch_id and batch_descr also reject DBNull, which
                // MapNewDataRow writes for null strings.
                column.AllowDBNull = false;
            }
            return rv;
        }

        public IDictionary<string, int> GetRegistry()
        {
            // Returns the same static dictionary GetKey reads, shared by every batch_dim object;
            // entries added through it change later GetKey results.
            return DimensionLookupRegistry.BatchDimRegistry;
        }
    }
}
