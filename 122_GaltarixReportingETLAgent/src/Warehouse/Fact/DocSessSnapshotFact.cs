/*
 * Holds one doc_sess_snapshot_fact row and turns it into SQL text plus provider parameters for
 * inserts and updates, or into DataRow values and a DataTable schema. Every column property has a
 * Specified flag that its setter raises. Inserts and new rows use all values, while update
 * parameters and MapUpdateDataRow use only the flagged ones. The surrogate key is set from outside
 * only through SetKeyValue. It is left out of inserts but added to update parameters, where
 * GetUpdateString turns it into the where clause. GetInsertString and GetUpdateString expect the
 * arrays built by the matching parameter methods.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact
{
    /// <summary>
    /// A doc_sess_snapshot_fact row: what one session did to a document (time spent, key strokes,
    /// classification confidence, pages and fields).
    /// </summary>
    internal class DocSessSnapshotFact : IFact
    {
        /// <summary>
        /// Backing fields for the column properties. Only writes through a property raise its
        /// Specified flag, so a value stored straight into a field reaches inserts and new rows but
        /// is skipped by updates.
        /// </summary>
        private int _docKey;
        private int _batchKey;
        private int _batchSessSnapshotKey;
        private int _modKey;
        private int _stationKey;
        private int _userKey;
        private int _endDateKey;
        private int _endTimeKey;
        private DateTime _dtEndDatetime;
        private int _sessionType;
        private int _docSessDurationMs;
        private int _classConfidencePerc;
        private int _fieldNum;
        private bool _isConflyClassified;
        private int _keyStrokNum;
        private int _msInClass;
        private int _msInExtr;
        private int _msInOcr;
        private int _pageNum;
        private int _etlJobKey;

        /// <summary>
        /// Each default is assigned through its setter and its flag cleared afterwards, so a new
        /// instance has no column marked as specified.
        /// </summary>
        public DocSessSnapshotFact()
        {
            // Key columns default to -1 and measures to 0. Every flag is then cleared, so on a new
            // instance GetUpdateParameters finds nothing to add and MapUpdateDataRow changes no
            // column.
            Key = -1;
            IsKeySpecified = false;
            DocKey = -1;
            IsDocKeySpecified = false;
            BatchKey = -1;
            IsBatchKeySpecified = false;
            BatchSessSnapshotKey = -1;
            IsBatchSessSnapshotKeySpecified = false;
            ModKey = -1;
            IsModKeySpecified = false;
            StationKey = -1;
            IsStationKeySpecified = false;
            UserKey = -1;
            IsUserKeySpecified = false;
            EndDateKey = -1;
            IsEndDateKeySpecified = false;
            EndTimeKey = -1;
            IsEndTimeKeySpecified = false;
            // The DateTime column gets a fixed value like the int columns, so inserts and
            // MapNewDataRow have a non-null value even if it is never set.
            DtEndDatetime = new DateTime(1753, 1, 1);
            IsDtEndDatetimeSpecified = false;
            SessionType = 0;
            IsSessionTypeSpecified = false;
            DocSessDurationMs = 0;
            IsDocSessDurationMsSpecified = false;
            ClassConfidencePerc = 0;
            IsClassConfidencePercSpecified = false;
            FieldNum = 0;
            IsFieldNumSpecified = false;
            IsConflyClassified = false;
            IsIsConflyClassifiedSpecified = false;
            KeyStrokNum = 0;
            IsKeyStrokNumSpecified = false;
            MsInClass = 0;
            IsMsInClassSpecified = false;
            MsInExtr = 0;
            IsMsInExtrSpecified = false;
            MsInOcr = 0;
            IsMsInOcrSpecified = false;
            PageNum = 0;
            IsPageNumSpecified = false;
            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }

        /// <summary>
        /// The setter is private, so SetKeyValue is the only outside way to set Key. IsKeySpecified
        /// is public and can be lowered on its own, which drops the key from GetUpdateParameters
        /// and MapUpdateDataRow while Key keeps its value.
        /// </summary>
        private int Key { get; set; }
        public bool IsKeySpecified { get; set; }

        /// <summary>
        /// Each column repeats this pattern: the setter stores the value and raises the flag,
        /// whether or not the value changed. Only an explicit write to the flag lowers it again, so
        /// assigning the current value still marks the column for update.
        /// </summary>
        public bool IsDocKeySpecified { get; set; }
        public int DocKey
        {
            get { return _docKey; }
            set { _docKey = value; IsDocKeySpecified = true; }
        }

        public bool IsBatchKeySpecified { get; set; }
        public int BatchKey
        {
            get { return _batchKey; }
            set { _batchKey = value; IsBatchKeySpecified = true; }
        }

        public bool IsBatchSessSnapshotKeySpecified { get; set; }
        public int BatchSessSnapshotKey
        {
            get { return _batchSessSnapshotKey; }
            set { _batchSessSnapshotKey = value; IsBatchSessSnapshotKeySpecified = true; }
        }

        public bool IsModKeySpecified { get; set; }
        public int ModKey
        {
            get { return _modKey; }
            set { _modKey = value; IsModKeySpecified = true; }
        }

        public bool IsStationKeySpecified { get; set; }
        public int StationKey
        {
            get { return _stationKey; }
            set { _stationKey = value; IsStationKeySpecified = true; }
        }

        public bool IsUserKeySpecified { get; set; }
        public int UserKey
        {
            get { return _userKey; }
            set { _userKey = value; IsUserKeySpecified = true; }
        }

        public bool IsEndDateKeySpecified { get; set; }
        public int EndDateKey
        {
            get { return _endDateKey; }
            set { _endDateKey = value; IsEndDateKeySpecified = true; }
        }

        public bool IsEndTimeKeySpecified { get; set; }
        public int EndTimeKey
        {
            get { return _endTimeKey; }
            set { _endTimeKey = value; IsEndTimeKeySpecified = true; }
        }

        public bool IsDtEndDatetimeSpecified { get; set; }
        public DateTime DtEndDatetime
        {
            get { return _dtEndDatetime; }
            set { _dtEndDatetime = value; IsDtEndDatetimeSpecified = true; }
        }

        public bool IsSessionTypeSpecified { get; set; }
        public int SessionType
        {
            get { return _sessionType; }
            set { _sessionType = value; IsSessionTypeSpecified = true; }
        }

        public bool IsDocSessDurationMsSpecified { get; set; }
        public int DocSessDurationMs
        {
            get { return _docSessDurationMs; }
            set { _docSessDurationMs = value; IsDocSessDurationMsSpecified = true; }
        }

        public bool IsClassConfidencePercSpecified { get; set; }
        public int ClassConfidencePerc
        {
            get { return _classConfidencePerc; }
            set { _classConfidencePerc = value; IsClassConfidencePercSpecified = true; }
        }

        public bool IsFieldNumSpecified { get; set; }
        public int FieldNum
        {
            get { return _fieldNum; }
            set { _fieldNum = value; IsFieldNumSpecified = true; }
        }

        /// <summary>
        /// The flag follows the same Is...Specified naming as the others, applied to a property
        /// whose name already starts with Is.
        /// </summary>
        public bool IsIsConflyClassifiedSpecified { get; set; }
        public bool IsConflyClassified
        {
            get { return _isConflyClassified; }
            set { _isConflyClassified = value; IsIsConflyClassifiedSpecified = true; }
        }

        public bool IsKeyStrokNumSpecified { get; set; }
        public int KeyStrokNum
        {
            get { return _keyStrokNum; }
            set { _keyStrokNum = value; IsKeyStrokNumSpecified = true; }
        }

        public bool IsMsInClassSpecified { get; set; }
        public int MsInClass
        {
            get { return _msInClass; }
            set { _msInClass = value; IsMsInClassSpecified = true; }
        }

        public bool IsMsInExtrSpecified { get; set; }
        public int MsInExtr
        {
            get { return _msInExtr; }
            set { _msInExtr = value; IsMsInExtrSpecified = true; }
        }

        public bool IsMsInOcrSpecified { get; set; }
        public int MsInOcr
        {
            get { return _msInOcr; }
            set { _msInOcr = value; IsMsInOcrSpecified = true; }
        }

        public bool IsPageNumSpecified { get; set; }
        public int PageNum
        {
            get { return _pageNum; }
            set { _pageNum = value; IsPageNumSpecified = true; }
        }

        public bool IsEtlJobKeySpecified { get; set; }
        public int EtlJobKey
        {
            get { return _etlJobKey; }
            set { _etlJobKey = value; IsEtlJobKeySpecified = true; }
        }

        /// <summary>
        /// Raising the flag makes GetUpdateParameters append the key parameter and makes
        /// MapUpdateDataRow write doc_sess_snapshot_key.
        /// </summary>
        public void SetKeyValue(int key)
        {
            Key = key;
            IsKeySpecified = true;
        }

        /// <summary>
        /// A fact row has no name column.
        /// </summary>
        public string GetNameColumnValue()
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Like GetNameColumnValue, this throws NotImplementedException on every call.
        /// </summary>
        public void SetNameColumnValue(string s)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Also throws NotImplementedException on every call.
        /// </summary>
        public string GetNameColumnName()
        {
            throw new NotImplementedException();
        }


        /// <summary>
        /// GetUpdateString compares parameter names with this value to pick out the where clause.
        /// It must equal the name that GetUpdateParameters gives the Key parameter.
        /// </summary>
        public string GetKeyColumnName()
        {
            return "doc_sess_snapshot_key";
        }

        /// <summary>
        /// Also used as the target of the update statement and as the DataTable name in both
        /// CreateTableSchema overloads.
        /// </summary>
        public string GetTableName()
        {
            return "doc_sess_snapshot_fact";
        }

        /// <summary>
        /// The column list has to match the order of GetInsertParameters; the key is left out, so
        /// the database supplies it.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // The placeholders come from the provider for whatever paramList holds. That array
            // must contain exactly these twenty columns in this order, as GetInsertParameters
            // builds them, or values land in the wrong columns.
            return "insert into doc_sess_snapshot_fact (doc_key, batch_key, batch_sess_snapshot_key, mod_key, station_key, user_key, end_date_key, end_time_key, dt_end_datetime, session_type, doc_sess_duration_ms, class_confidence_perc, field_num, is_confly_classified, key_strok_num, ms_in_class, ms_in_extr, ms_in_ocr, page_num, etl_job_key) values (" +
                provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            // The values are added whatever their flags say. An unset key column is therefore
            // inserted as -1, and an unset measure as 0.
            List<IDataParameter> paramList = new List<IDataParameter>();
            paramList.Add(provider.CreateParameter("doc_key", DocKey));
            paramList.Add(provider.CreateParameter("batch_key", BatchKey));
            paramList.Add(provider.CreateParameter("batch_sess_snapshot_key", BatchSessSnapshotKey));
            paramList.Add(provider.CreateParameter("mod_key", ModKey));
            paramList.Add(provider.CreateParameter("station_key", StationKey));
            paramList.Add(provider.CreateParameter("user_key", UserKey));
            paramList.Add(provider.CreateParameter("end_date_key", EndDateKey));
            paramList.Add(provider.CreateParameter("end_time_key", EndTimeKey));
            paramList.Add(provider.CreateParameter("dt_end_datetime", DtEndDatetime));
            paramList.Add(provider.CreateParameter("session_type", SessionType));
            paramList.Add(provider.CreateParameter("doc_sess_duration_ms", DocSessDurationMs));
            paramList.Add(provider.CreateParameter("class_confidence_perc", ClassConfidencePerc));
            paramList.Add(provider.CreateParameter("field_num", FieldNum));
            paramList.Add(provider.CreateParameter("is_confly_classified", IsConflyClassified));
            paramList.Add(provider.CreateParameter("key_strok_num", KeyStrokNum));
            paramList.Add(provider.CreateParameter("ms_in_class", MsInClass));
            paramList.Add(provider.CreateParameter("ms_in_extr", MsInExtr));
            paramList.Add(provider.CreateParameter("ms_in_ocr", MsInOcr));
            paramList.Add(provider.CreateParameter("page_num", PageNum));
            paramList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            return paramList.ToArray();
        }

        /// <summary>
        /// Only specified values are returned, and the key comes last; GetUpdateString turns it
        /// into the where clause.
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            // Set columns are checked in the same order as the insert column list. A column whose
            // flag is false adds nothing, so the array can hold anywhere from zero to twenty-one
            // entries.
            List<IDataParameter> paramList = new List<IDataParameter>();
            if (IsDocKeySpecified)
                paramList.Add(provider.CreateParameter("doc_key", DocKey));
            if (IsBatchKeySpecified)
                paramList.Add(provider.CreateParameter("batch_key", BatchKey));
            if (IsBatchSessSnapshotKeySpecified)
                paramList.Add(provider.CreateParameter("batch_sess_snapshot_key", BatchSessSnapshotKey));
            if (IsModKeySpecified)
                paramList.Add(provider.CreateParameter("mod_key", ModKey));
            if (IsStationKeySpecified)
                paramList.Add(provider.CreateParameter("station_key", StationKey));
            if (IsUserKeySpecified)
                paramList.Add(provider.CreateParameter("user_key", UserKey));
            if (IsEndDateKeySpecified)
                paramList.Add(provider.CreateParameter("end_date_key", EndDateKey));
            if (IsEndTimeKeySpecified)
                paramList.Add(provider.CreateParameter("end_time_key", EndTimeKey));
            if (IsDtEndDatetimeSpecified)
                paramList.Add(provider.CreateParameter("dt_end_datetime", DtEndDatetime));
            if (IsSessionTypeSpecified)
                paramList.Add(provider.CreateParameter("session_type", SessionType));
            if (IsDocSessDurationMsSpecified)
                paramList.Add(provider.CreateParameter("doc_sess_duration_ms", DocSessDurationMs));
            if (IsClassConfidencePercSpecified)
                paramList.Add(provider.CreateParameter("class_confidence_perc", ClassConfidencePerc));
            if (IsFieldNumSpecified)
                paramList.Add(provider.CreateParameter("field_num", FieldNum));
            if (IsIsConflyClassifiedSpecified)
                paramList.Add(provider.CreateParameter("is_confly_classified", IsConflyClassified));
            if (IsKeyStrokNumSpecified)
                paramList.Add(provider.CreateParameter("key_strok_num", KeyStrokNum));
            if (IsMsInClassSpecified)
                paramList.Add(provider.CreateParameter("ms_in_class", MsInClass));
            if (IsMsInExtrSpecified)
                paramList.Add(provider.CreateParameter("ms_in_extr", MsInExtr));
            if (IsMsInOcrSpecified)
                paramList.Add(provider.CreateParameter("ms_in_ocr", MsInOcr));
            if (IsPageNumSpecified)
                paramList.Add(provider.CreateParameter("page_num", PageNum));
            if (IsEtlJobKeySpecified)
                paramList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            // The key parameter is added only after SetKeyValue, or after IsKeySpecified was
            // raised by hand. Without it, GetUpdateString keeps its no-match where clause.
            if (IsKeySpecified)
                paramList.Add(provider.CreateParameter("doc_sess_snapshot_key", Key));
            return paramList.ToArray();
        }

        /// <summary>
        /// Without a key parameter the where clause stays "1 = 2" and the update matches no rows.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // Example, writing <p> for the provider placeholder: with DocKey and the key
            // specified, the array holds doc_key and doc_sess_snapshot_key. The loop appends
            // "doc_key = <p>," and replaces the where clause. Remove then drops the trailing
            // comma, giving "update doc_sess_snapshot_fact set doc_key = <p> where
            // doc_sess_snapshot_key = <p> ".
            StringBuilder c = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            string where = " where 1 = 2 ";

            foreach (IDataParameter item in paramList)
            {
                // Matching is by name, not position, so a key parameter anywhere in the array
                // becomes the where clause. If several are present, the last one wins.
                if (item.ParameterName != GetKeyColumnName())
                    c.Append(item.ParameterName + " = " + provider.FormatParamPlaceHolder(item.ParameterName) + ",");
                else
                    where = string.Format(" where {0} = {1} ", item.ParameterName, provider.FormatParamPlaceHolder(item.ParameterName));
            }

            // Remove cuts the final character, which is the comma after the last set column.
            return c.ToString().Remove(c.Length - 1) + where;
        }

        /// <summary>
        /// Returns -1 until SetKeyValue has been called.
        /// </summary>
        public int GetKey()
        {
            return Key;
        }

        public DataRow MapNewDataRow(DataTable table)
        {
            // Every column, Key included, is written whatever its flag says. The table needs the
            // columns from CreateTableSchema, or the DataRow indexer throws on a missing name. The
            // row is added to table.Rows before it is returned.
            DataRow row = table.NewRow();
            row["doc_sess_snapshot_key"] = Key;
            row["doc_key"] = DocKey;
            row["batch_key"] = BatchKey;
            row["batch_sess_snapshot_key"] = BatchSessSnapshotKey;
            row["mod_key"] = ModKey;
            row["station_key"] = StationKey;
            row["user_key"] = UserKey;
            row["end_date_key"] = EndDateKey;
            row["end_time_key"] = EndTimeKey;
            row["dt_end_datetime"] = DtEndDatetime;
            row["session_type"] = SessionType;
            row["doc_sess_duration_ms"] = DocSessDurationMs;
            row["class_confidence_perc"] = ClassConfidencePerc;
            row["field_num"] = FieldNum;
            row["is_confly_classified"] = IsConflyClassified;
            row["key_strok_num"] = KeyStrokNum;
            row["ms_in_class"] = MsInClass;
            row["ms_in_extr"] = MsInExtr;
            row["ms_in_ocr"] = MsInOcr;
            row["page_num"] = PageNum;
            row["etl_job_key"] = EtlJobKey;
            table.Rows.Add(row);
            return row;
        }

        /// <summary>
        /// Copies only the specified values; the other columns of the row keep theirs.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            // Unlike GetUpdateParameters, which uses the key only to pick the row, this writes the
            // key into the row like any other column.
            if (IsKeySpecified)
                row["doc_sess_snapshot_key"] = Key;
            if (IsDocKeySpecified)
                row["doc_key"] = DocKey;
            if (IsBatchKeySpecified)
                row["batch_key"] = BatchKey;
            if (IsBatchSessSnapshotKeySpecified)
                row["batch_sess_snapshot_key"] = BatchSessSnapshotKey;
            if (IsModKeySpecified)
                row["mod_key"] = ModKey;
            if (IsStationKeySpecified)
                row["station_key"] = StationKey;
            if (IsUserKeySpecified)
                row["user_key"] = UserKey;
            if (IsEndDateKeySpecified)
                row["end_date_key"] = EndDateKey;
            if (IsEndTimeKeySpecified)
                row["end_time_key"] = EndTimeKey;
            if (IsDtEndDatetimeSpecified)
                row["dt_end_datetime"] = DtEndDatetime;
            if (IsSessionTypeSpecified)
                row["session_type"] = SessionType;
            if (IsDocSessDurationMsSpecified)
                row["doc_sess_duration_ms"] = DocSessDurationMs;
            if (IsClassConfidencePercSpecified)
                row["class_confidence_perc"] = ClassConfidencePerc;
            if (IsFieldNumSpecified)
                row["field_num"] = FieldNum;
            if (IsIsConflyClassifiedSpecified)
                row["is_confly_classified"] = IsConflyClassified;
            if (IsKeyStrokNumSpecified)
                row["key_strok_num"] = KeyStrokNum;
            if (IsMsInClassSpecified)
                row["ms_in_class"] = MsInClass;
            if (IsMsInExtrSpecified)
                row["ms_in_extr"] = MsInExtr;
            if (IsMsInOcrSpecified)
                row["ms_in_ocr"] = MsInOcr;
            if (IsPageNumSpecified)
                row["page_num"] = PageNum;
            if (IsEtlJobKeySpecified)
                row["etl_job_key"] = EtlJobKey;
        }

        /// <summary>
        /// Builds a fresh table named after GetTableName and fills it through the overload below.
        /// </summary>
        public DataTable CreateTableSchema()
        {
            return CreateTableSchema(new DataTable(GetTableName()));
        }

        /// <summary>
        /// Renames rv and adds twenty-one columns, key first, with types that match the properties.
        /// rv must not already hold any of these names, because Columns.Add throws on a duplicate.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();
            rv.Columns.Add("doc_sess_snapshot_key", typeof(int));
            rv.Columns.Add("doc_key", typeof(int));
            rv.Columns.Add("batch_key", typeof(int));
            rv.Columns.Add("batch_sess_snapshot_key", typeof(int));
            rv.Columns.Add("mod_key", typeof(int));
            rv.Columns.Add("station_key", typeof(int));
            rv.Columns.Add("user_key", typeof(int));
            rv.Columns.Add("end_date_key", typeof(int));
            rv.Columns.Add("end_time_key", typeof(int));
            rv.Columns.Add("dt_end_datetime", typeof(DateTime));
            rv.Columns.Add("session_type", typeof(int));
            rv.Columns.Add("doc_sess_duration_ms", typeof(int));
            rv.Columns.Add("class_confidence_perc", typeof(int));
            rv.Columns.Add("field_num", typeof(int));
            rv.Columns.Add("is_confly_classified", typeof(bool));
            rv.Columns.Add("key_strok_num", typeof(int));
            rv.Columns.Add("ms_in_class", typeof(int));
            rv.Columns.Add("ms_in_extr", typeof(int));
            rv.Columns.Add("ms_in_ocr", typeof(int));
            rv.Columns.Add("page_num", typeof(int));
            rv.Columns.Add("etl_job_key", typeof(int));
            return rv;
        }

        /// <summary>
        /// Every column becomes non-nullable. MapNewDataRow fills all of them, so rows it adds
        /// pass. A row added without setting some column keeps DBNull there, and adding it fails.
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
    }
}
