/*
 * Holds one admin_audit_fact row as typed properties and turns it into SQL insert and update
 * statements with provider-built parameters, as well as into DataRows and DataTable schemas. Each
 * column property has a flag that its setter raises and the constructor clears. Inserts and new
 * rows use every value, while update parameters and row updates use only the flagged columns. The
 * surrogate key lives in a private property that, outside the constructor, only SetKeyValue
 * assigns; inserts leave it out and GetUpdateString turns it into the where clause. Each statement
 * builder takes the parameter array from its matching Get...Parameters call, so the same array
 * must be built first and then passed to both the string builder and the command.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact.Base
{
    /// <summary>
    /// An admin_audit_fact row: one administrative action (logon, object created, deleted, imported
    /// or exported, ...) with up to five parameters, the program, station, machine and user.
    /// </summary>
    internal abstract class AdminAuditFactBase : IFact
    {
        /// <summary>
        /// Backing fields for the column properties; each property setter writes its field and
        /// raises the matching Is...Specified flag, so code that must change a value without
        /// marking it has to go through the field.
        /// </summary>
        private string _adminAuditId;
        private int _sequenceNum;
        private int _dateKey;
        private int _timeKey;
        private int _actionId;
        private int _actionTypeId;
        private int _contextId;
        /// <summary>
        /// Five parameter slots follow, each stored as a type, a value key and a version key; slot
        /// n maps to the columns paramN_type, paramN_value_key and paramN_version_key.
        /// </summary>
        private int _param1Type;
        private int _param1ValueKey;
        private int _param1VersionKey;
        private int _param2Type;
        private int _param2ValueKey;
        private int _param2VersionKey;
        private int _param3Type;
        private int _param3ValueKey;
        private int _param3VersionKey;
        private int _param4Type;
        private int _param4ValueKey;
        private int _param4VersionKey;
        private int _param5Type;
        private int _param5ValueKey;
        private int _param5VersionKey;
        private int _programKey;
        private int _stationKey;
        private int _machineKey;
        private int _userKey;
        private int _etlJobKey;

        /// <summary>
        /// Each default is assigned through its setter and its flag cleared afterwards, so a new
        /// instance has no column marked as specified.
        /// </summary>
        public AdminAuditFactBase()
        {
            // Key is assigned directly rather than through SetKeyValue, and -1 stands for no key
            // yet; only IsKeySpecified, not this value, decides whether the key reaches an update.
            Key = -1;
            IsKeySpecified = false;
            // AdminAuditId starts as null, which MapNewDataRow and MapUpdateDataRow write as
            // DBNull.Value.
            AdminAuditId = null;
            IsAdminAuditIdSpecified = false;
            // The defaults follow one pattern: every property whose name ends in Key starts at -1,
            // the other int properties start at 0, and AdminAuditId starts as null.
            SequenceNum = 0;
            IsSequenceNumSpecified = false;
            DateKey = -1;
            IsDateKeySpecified = false;
            TimeKey = -1;
            IsTimeKeySpecified = false;
            ActionId = 0;
            IsActionIdSpecified = false;
            ActionTypeId = 0;
            IsActionTypeIdSpecified = false;
            ContextId = 0;
            IsContextIdSpecified = false;
            Param1Type = 0;
            IsParam1TypeSpecified = false;
            Param1ValueKey = -1;
            IsParam1ValueKeySpecified = false;
            Param1VersionKey = -1;
            IsParam1VersionKeySpecified = false;
            Param2Type = 0;
            IsParam2TypeSpecified = false;
            Param2ValueKey = -1;
            IsParam2ValueKeySpecified = false;
            Param2VersionKey = -1;
            IsParam2VersionKeySpecified = false;
            Param3Type = 0;
            IsParam3TypeSpecified = false;
            Param3ValueKey = -1;
            IsParam3ValueKeySpecified = false;
            Param3VersionKey = -1;
            IsParam3VersionKeySpecified = false;
            Param4Type = 0;
            IsParam4TypeSpecified = false;
            Param4ValueKey = -1;
            IsParam4ValueKeySpecified = false;
            Param4VersionKey = -1;
            IsParam4VersionKeySpecified = false;
            Param5Type = 0;
            IsParam5TypeSpecified = false;
            Param5ValueKey = -1;
            IsParam5ValueKeySpecified = false;
            Param5VersionKey = -1;
            IsParam5VersionKeySpecified = false;
            ProgramKey = -1;
            IsProgramKeySpecified = false;
            StationKey = -1;
            IsStationKeySpecified = false;
            MachineKey = -1;
            IsMachineKeySpecified = false;
            UserKey = -1;
            IsUserKeySpecified = false;
            // Because inserts ignore the flags, any column left unset here reaches the database
            // with this default, for example etl_job_key = -1.
            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }

        /// <summary>
        /// Private, so outside code reads it only through GetKey and sets it only through
        /// SetKeyValue; IsKeySpecified has a public setter, though, and clearing it drops the key
        /// from GetUpdateParameters.
        /// </summary>
        private int Key { get; set; }
        public bool IsKeySpecified { get; set; }

        /// <summary>
        /// Every flag below has a public setter; clearing one after its value is set removes that
        /// column from GetUpdateParameters and MapUpdateDataRow while keeping the value for
        /// GetInsertParameters and MapNewDataRow.
        /// </summary>
        public bool IsAdminAuditIdSpecified { get; set; }
        public string AdminAuditId
        {
            get { return _adminAuditId; }
            set { _adminAuditId = value; IsAdminAuditIdSpecified = true; }
        }

        public bool IsSequenceNumSpecified { get; set; }
        public int SequenceNum
        {
            get { return _sequenceNum; }
            set { _sequenceNum = value; IsSequenceNumSpecified = true; }
        }

        public bool IsDateKeySpecified { get; set; }
        public int DateKey
        {
            get { return _dateKey; }
            set { _dateKey = value; IsDateKeySpecified = true; }
        }

        public bool IsTimeKeySpecified { get; set; }
        public int TimeKey
        {
            get { return _timeKey; }
            set { _timeKey = value; IsTimeKeySpecified = true; }
        }

        public bool IsActionIdSpecified { get; set; }
        public int ActionId
        {
            get { return _actionId; }
            set { _actionId = value; IsActionIdSpecified = true; }
        }

        public bool IsActionTypeIdSpecified { get; set; }
        public int ActionTypeId
        {
            get { return _actionTypeId; }
            set { _actionTypeId = value; IsActionTypeIdSpecified = true; }
        }

        public bool IsContextIdSpecified { get; set; }
        public int ContextId
        {
            get { return _contextId; }
            set { _contextId = value; IsContextIdSpecified = true; }
        }

        /// <summary>
        /// Within a slot, the type, value key and version key each carry their own flag, so an
        /// update can change one of the three without touching the other two.
        /// </summary>
        public bool IsParam1TypeSpecified { get; set; }
        public int Param1Type
        {
            get { return _param1Type; }
            set { _param1Type = value; IsParam1TypeSpecified = true; }
        }

        public bool IsParam1ValueKeySpecified { get; set; }
        public int Param1ValueKey
        {
            get { return _param1ValueKey; }
            set { _param1ValueKey = value; IsParam1ValueKeySpecified = true; }
        }

        public bool IsParam1VersionKeySpecified { get; set; }
        public int Param1VersionKey
        {
            get { return _param1VersionKey; }
            set { _param1VersionKey = value; IsParam1VersionKeySpecified = true; }
        }

        public bool IsParam2TypeSpecified { get; set; }
        public int Param2Type
        {
            get { return _param2Type; }
            set { _param2Type = value; IsParam2TypeSpecified = true; }
        }

        public bool IsParam2ValueKeySpecified { get; set; }
        public int Param2ValueKey
        {
            get { return _param2ValueKey; }
            set { _param2ValueKey = value; IsParam2ValueKeySpecified = true; }
        }

        public bool IsParam2VersionKeySpecified { get; set; }
        public int Param2VersionKey
        {
            get { return _param2VersionKey; }
            set { _param2VersionKey = value; IsParam2VersionKeySpecified = true; }
        }

        public bool IsParam3TypeSpecified { get; set; }
        public int Param3Type
        {
            get { return _param3Type; }
            set { _param3Type = value; IsParam3TypeSpecified = true; }
        }

        public bool IsParam3ValueKeySpecified { get; set; }
        public int Param3ValueKey
        {
            get { return _param3ValueKey; }
            set { _param3ValueKey = value; IsParam3ValueKeySpecified = true; }
        }

        public bool IsParam3VersionKeySpecified { get; set; }
        public int Param3VersionKey
        {
            get { return _param3VersionKey; }
            set { _param3VersionKey = value; IsParam3VersionKeySpecified = true; }
        }

        public bool IsParam4TypeSpecified { get; set; }
        public int Param4Type
        {
            get { return _param4Type; }
            set { _param4Type = value; IsParam4TypeSpecified = true; }
        }

        public bool IsParam4ValueKeySpecified { get; set; }
        public int Param4ValueKey
        {
            get { return _param4ValueKey; }
            set { _param4ValueKey = value; IsParam4ValueKeySpecified = true; }
        }

        public bool IsParam4VersionKeySpecified { get; set; }
        public int Param4VersionKey
        {
            get { return _param4VersionKey; }
            set { _param4VersionKey = value; IsParam4VersionKeySpecified = true; }
        }

        public bool IsParam5TypeSpecified { get; set; }
        public int Param5Type
        {
            get { return _param5Type; }
            set { _param5Type = value; IsParam5TypeSpecified = true; }
        }

        public bool IsParam5ValueKeySpecified { get; set; }
        public int Param5ValueKey
        {
            get { return _param5ValueKey; }
            set { _param5ValueKey = value; IsParam5ValueKeySpecified = true; }
        }

        public bool IsParam5VersionKeySpecified { get; set; }
        public int Param5VersionKey
        {
            get { return _param5VersionKey; }
            set { _param5VersionKey = value; IsParam5VersionKeySpecified = true; }
        }

        public bool IsProgramKeySpecified { get; set; }
        public int ProgramKey
        {
            get { return _programKey; }
            set { _programKey = value; IsProgramKeySpecified = true; }
        }

        public bool IsStationKeySpecified { get; set; }
        public int StationKey
        {
            get { return _stationKey; }
            set { _stationKey = value; IsStationKeySpecified = true; }
        }

        public bool IsMachineKeySpecified { get; set; }
        public int MachineKey
        {
            get { return _machineKey; }
            set { _machineKey = value; IsMachineKeySpecified = true; }
        }

        public bool IsUserKeySpecified { get; set; }
        public int UserKey
        {
            get { return _userKey; }
            set { _userKey = value; IsUserKeySpecified = true; }
        }

        public bool IsEtlJobKeySpecified { get; set; }
        public int EtlJobKey
        {
            get { return _etlJobKey; }
            set { _etlJobKey = value; IsEtlJobKeySpecified = true; }
        }

        /// <summary>
        /// Raises IsKeySpecified, so GetUpdateParameters appends an admin_audit_key parameter and
        /// MapUpdateDataRow copies the key into the row.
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
        /// Throws just like GetNameColumnValue, so generic code that handles named rows must not
        /// call it on a fact.
        /// </summary>
        public void SetNameColumnValue(string s)
        {
            throw new NotImplementedException();
        }

        public string GetNameColumnName()
        {
            throw new NotImplementedException();
        }


        /// <summary>
        /// GetUpdateString compares parameter names against this value to pick the where parameter,
        /// and the other methods write the same column name literally, so all of these must stay
        /// equal.
        /// </summary>
        public string GetKeyColumnName()
        {
            return "admin_audit_key";
        }

        /// <summary>
        /// Used by GetUpdateString and CreateTableSchema; GetInsertString spells the table name out
        /// separately.
        /// </summary>
        public string GetTableName()
        {
            return "admin_audit_fact";
        }

        /// <summary>
        /// The column list has to match the order of GetInsertParameters; the key is left out, so
        /// the database supplies it.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // The list holds 27 columns, and provider.GetInsertParameterVarsString builds the
            // values part from the array it is given, so that array should be the 27-entry result
            // of GetInsertParameters.
            return "insert into admin_audit_fact (admin_audit_id, sequence_num, date_key, time_key, action_id, action_type_id, context_id, param1_type, param1_value_key, param1_version_key, param2_type, param2_value_key, param2_version_key, param3_type, param3_value_key, param3_version_key, param4_type, param4_value_key, param4_version_key, param5_type, param5_value_key, param5_version_key, program_key, station_key, machine_key, user_key, etl_job_key) values (" +
                provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        /// <summary>
        /// Adds all 27 non-key values regardless of their flags, in the same order as the column
        /// list of GetInsertString.
        /// </summary>
        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            List<IDataParameter> paramList = new List<IDataParameter>();
            paramList.Add(provider.CreateParameter("admin_audit_id", AdminAuditId));
            paramList.Add(provider.CreateParameter("sequence_num", SequenceNum));
            paramList.Add(provider.CreateParameter("date_key", DateKey));
            paramList.Add(provider.CreateParameter("time_key", TimeKey));
            paramList.Add(provider.CreateParameter("action_id", ActionId));
            paramList.Add(provider.CreateParameter("action_type_id", ActionTypeId));
            paramList.Add(provider.CreateParameter("context_id", ContextId));
            paramList.Add(provider.CreateParameter("param1_type", Param1Type));
            paramList.Add(provider.CreateParameter("param1_value_key", Param1ValueKey));
            paramList.Add(provider.CreateParameter("param1_version_key", Param1VersionKey));
            paramList.Add(provider.CreateParameter("param2_type", Param2Type));
            paramList.Add(provider.CreateParameter("param2_value_key", Param2ValueKey));
            paramList.Add(provider.CreateParameter("param2_version_key", Param2VersionKey));
            paramList.Add(provider.CreateParameter("param3_type", Param3Type));
            paramList.Add(provider.CreateParameter("param3_value_key", Param3ValueKey));
            paramList.Add(provider.CreateParameter("param3_version_key", Param3VersionKey));
            paramList.Add(provider.CreateParameter("param4_type", Param4Type));
            paramList.Add(provider.CreateParameter("param4_value_key", Param4ValueKey));
            paramList.Add(provider.CreateParameter("param4_version_key", Param4VersionKey));
            paramList.Add(provider.CreateParameter("param5_type", Param5Type));
            paramList.Add(provider.CreateParameter("param5_value_key", Param5ValueKey));
            paramList.Add(provider.CreateParameter("param5_version_key", Param5VersionKey));
            paramList.Add(provider.CreateParameter("program_key", ProgramKey));
            paramList.Add(provider.CreateParameter("station_key", StationKey));
            paramList.Add(provider.CreateParameter("machine_key", MachineKey));
            paramList.Add(provider.CreateParameter("user_key", UserKey));
            paramList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            return paramList.ToArray();
        }

        /// <summary>
        /// Only specified values are returned, and the key comes last; GetUpdateString turns it
        /// into the where clause.
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            // Each column joins the list only when its flag is set, in the same column order that
            // GetInsertParameters uses.
            List<IDataParameter> paramList = new List<IDataParameter>();
            if (IsAdminAuditIdSpecified)
                paramList.Add(provider.CreateParameter("admin_audit_id", AdminAuditId));
            if (IsSequenceNumSpecified)
                paramList.Add(provider.CreateParameter("sequence_num", SequenceNum));
            if (IsDateKeySpecified)
                paramList.Add(provider.CreateParameter("date_key", DateKey));
            if (IsTimeKeySpecified)
                paramList.Add(provider.CreateParameter("time_key", TimeKey));
            if (IsActionIdSpecified)
                paramList.Add(provider.CreateParameter("action_id", ActionId));
            if (IsActionTypeIdSpecified)
                paramList.Add(provider.CreateParameter("action_type_id", ActionTypeId));
            if (IsContextIdSpecified)
                paramList.Add(provider.CreateParameter("context_id", ContextId));
            if (IsParam1TypeSpecified)
                paramList.Add(provider.CreateParameter("param1_type", Param1Type));
            if (IsParam1ValueKeySpecified)
                paramList.Add(provider.CreateParameter("param1_value_key", Param1ValueKey));
            if (IsParam1VersionKeySpecified)
                paramList.Add(provider.CreateParameter("param1_version_key", Param1VersionKey));
            if (IsParam2TypeSpecified)
                paramList.Add(provider.CreateParameter("param2_type", Param2Type));
            if (IsParam2ValueKeySpecified)
                paramList.Add(provider.CreateParameter("param2_value_key", Param2ValueKey));
            if (IsParam2VersionKeySpecified)
                paramList.Add(provider.CreateParameter("param2_version_key", Param2VersionKey));
            if (IsParam3TypeSpecified)
                paramList.Add(provider.CreateParameter("param3_type", Param3Type));
            if (IsParam3ValueKeySpecified)
                paramList.Add(provider.CreateParameter("param3_value_key", Param3ValueKey));
            if (IsParam3VersionKeySpecified)
                paramList.Add(provider.CreateParameter("param3_version_key", Param3VersionKey));
            if (IsParam4TypeSpecified)
                paramList.Add(provider.CreateParameter("param4_type", Param4Type));
            if (IsParam4ValueKeySpecified)
                paramList.Add(provider.CreateParameter("param4_value_key", Param4ValueKey));
            if (IsParam4VersionKeySpecified)
                paramList.Add(provider.CreateParameter("param4_version_key", Param4VersionKey));
            if (IsParam5TypeSpecified)
                paramList.Add(provider.CreateParameter("param5_type", Param5Type));
            if (IsParam5ValueKeySpecified)
                paramList.Add(provider.CreateParameter("param5_value_key", Param5ValueKey));
            if (IsParam5VersionKeySpecified)
                paramList.Add(provider.CreateParameter("param5_version_key", Param5VersionKey));
            if (IsProgramKeySpecified)
                paramList.Add(provider.CreateParameter("program_key", ProgramKey));
            if (IsStationKeySpecified)
                paramList.Add(provider.CreateParameter("station_key", StationKey));
            if (IsMachineKeySpecified)
                paramList.Add(provider.CreateParameter("machine_key", MachineKey));
            if (IsUserKeySpecified)
                paramList.Add(provider.CreateParameter("user_key", UserKey));
            if (IsEtlJobKeySpecified)
                paramList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            // The key parameter carries the name returned by GetKeyColumnName, which is how
            // GetUpdateString tells it apart from the set columns.
            if (IsKeySpecified)
                paramList.Add(provider.CreateParameter("admin_audit_key", Key));
            return paramList.ToArray();
        }

        /// <summary>
        /// Without a key parameter the where clause stays "1 = 2" and the update matches no rows.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // Starts as "update admin_audit_fact set ", and the loop then appends one assignment
            // for each non-key parameter.
            StringBuilder c = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            // This fallback is replaced only when a parameter named admin_audit_key is in the
            // list.
            string where = " where 1 = 2 ";

            foreach (IDataParameter item in paramList)
            {
                // Matching is by name, so the key becomes the where clause wherever it sits in the
                // array; every other parameter becomes "name = placeholder," using the placeholder
                // that FormatParamPlaceHolder returns for that name.
                if (item.ParameterName != GetKeyColumnName())
                    c.Append(item.ParameterName + " = " + provider.FormatParamPlaceHolder(item.ParameterName) + ",");
                else
                    where = string.Format(" where {0} = {1} ", item.ParameterName, provider.FormatParamPlaceHolder(item.ParameterName));
            }

            // Remove drops the trailing comma of the last assignment. For example, a fresh
            // instance with DateKey set and SetKeyValue(7) yields "update admin_audit_fact set
            // date_key = X where admin_audit_key = Y ", where X and Y are the provider
            // placeholders.
            return c.ToString().Remove(c.Length - 1) + where;
        }

        /// <summary>
        /// Returns -1 on a fresh instance until SetKeyValue is called.
        /// </summary>
        public int GetKey()
        {
            return Key;
        }

        /// <summary>
        /// The table needs every column written below, for example a table from CreateTableSchema;
        /// the indexer throws ArgumentException for a column that is missing.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow row = table.NewRow();
            // Written even when no key was set, so the row then holds -1.
            row["admin_audit_key"] = Key;
            // The cast to object lets ?? combine the string with DBNull.Value, so a null id is
            // stored as DBNull.
            row["admin_audit_id"] = (object)AdminAuditId ?? DBNull.Value;
            row["sequence_num"] = SequenceNum;
            row["date_key"] = DateKey;
            row["time_key"] = TimeKey;
            row["action_id"] = ActionId;
            row["action_type_id"] = ActionTypeId;
            row["context_id"] = ContextId;
            row["param1_type"] = Param1Type;
            row["param1_value_key"] = Param1ValueKey;
            row["param1_version_key"] = Param1VersionKey;
            row["param2_type"] = Param2Type;
            row["param2_value_key"] = Param2ValueKey;
            row["param2_version_key"] = Param2VersionKey;
            row["param3_type"] = Param3Type;
            row["param3_value_key"] = Param3ValueKey;
            row["param3_version_key"] = Param3VersionKey;
            row["param4_type"] = Param4Type;
            row["param4_value_key"] = Param4ValueKey;
            row["param4_version_key"] = Param4VersionKey;
            row["param5_type"] = Param5Type;
            row["param5_value_key"] = Param5ValueKey;
            row["param5_version_key"] = Param5VersionKey;
            row["program_key"] = ProgramKey;
            row["station_key"] = StationKey;
            row["machine_key"] = MachineKey;
            row["user_key"] = UserKey;
            row["etl_job_key"] = EtlJobKey;
            // Adds the row to the table as well as returning it; in a table from
            // CreateTableSchemaWithConstraints, this add fails with NoNullAllowedException when
            // AdminAuditId is still null.
            table.Rows.Add(row);
            return row;
        }

        /// <summary>
        /// Copies only the specified values; the other columns of the row keep theirs.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            // Every column here follows the same rule: an unflagged value leaves that column of
            // the existing row unchanged, so rows are merged rather than overwritten. The row
            // needs the same columns that MapNewDataRow writes.
            if (IsKeySpecified)
                row["admin_audit_key"] = Key;
            if (IsAdminAuditIdSpecified)
                row["admin_audit_id"] = (object)AdminAuditId ?? DBNull.Value;
            if (IsSequenceNumSpecified)
                row["sequence_num"] = SequenceNum;
            if (IsDateKeySpecified)
                row["date_key"] = DateKey;
            if (IsTimeKeySpecified)
                row["time_key"] = TimeKey;
            if (IsActionIdSpecified)
                row["action_id"] = ActionId;
            if (IsActionTypeIdSpecified)
                row["action_type_id"] = ActionTypeId;
            if (IsContextIdSpecified)
                row["context_id"] = ContextId;
            if (IsParam1TypeSpecified)
                row["param1_type"] = Param1Type;
            if (IsParam1ValueKeySpecified)
                row["param1_value_key"] = Param1ValueKey;
            if (IsParam1VersionKeySpecified)
                row["param1_version_key"] = Param1VersionKey;
            if (IsParam2TypeSpecified)
                row["param2_type"] = Param2Type;
            if (IsParam2ValueKeySpecified)
                row["param2_value_key"] = Param2ValueKey;
            if (IsParam2VersionKeySpecified)
                row["param2_version_key"] = Param2VersionKey;
            if (IsParam3TypeSpecified)
                row["param3_type"] = Param3Type;
            if (IsParam3ValueKeySpecified)
                row["param3_value_key"] = Param3ValueKey;
            if (IsParam3VersionKeySpecified)
                row["param3_version_key"] = Param3VersionKey;
            if (IsParam4TypeSpecified)
                row["param4_type"] = Param4Type;
            if (IsParam4ValueKeySpecified)
                row["param4_value_key"] = Param4ValueKey;
            if (IsParam4VersionKeySpecified)
                row["param4_version_key"] = Param4VersionKey;
            if (IsParam5TypeSpecified)
                row["param5_type"] = Param5Type;
            if (IsParam5ValueKeySpecified)
                row["param5_value_key"] = Param5ValueKey;
            if (IsParam5VersionKeySpecified)
                row["param5_version_key"] = Param5VersionKey;
            if (IsProgramKeySpecified)
                row["program_key"] = ProgramKey;
            if (IsStationKeySpecified)
                row["station_key"] = StationKey;
            if (IsMachineKeySpecified)
                row["machine_key"] = MachineKey;
            if (IsUserKeySpecified)
                row["user_key"] = UserKey;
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
        /// Renames the given table and adds 28 columns to it, the key first and then the 27 insert
        /// columns in insert order, and returns the same instance; Columns.Add throws
        /// DuplicateNameException when a table already has one of these columns.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();
            rv.Columns.Add("admin_audit_key", typeof(int));
            rv.Columns.Add("admin_audit_id", typeof(string));
            rv.Columns.Add("sequence_num", typeof(int));
            rv.Columns.Add("date_key", typeof(int));
            rv.Columns.Add("time_key", typeof(int));
            rv.Columns.Add("action_id", typeof(int));
            rv.Columns.Add("action_type_id", typeof(int));
            rv.Columns.Add("context_id", typeof(int));
            rv.Columns.Add("param1_type", typeof(int));
            rv.Columns.Add("param1_value_key", typeof(int));
            rv.Columns.Add("param1_version_key", typeof(int));
            rv.Columns.Add("param2_type", typeof(int));
            rv.Columns.Add("param2_value_key", typeof(int));
            rv.Columns.Add("param2_version_key", typeof(int));
            rv.Columns.Add("param3_type", typeof(int));
            rv.Columns.Add("param3_value_key", typeof(int));
            rv.Columns.Add("param3_version_key", typeof(int));
            rv.Columns.Add("param4_type", typeof(int));
            rv.Columns.Add("param4_value_key", typeof(int));
            rv.Columns.Add("param4_version_key", typeof(int));
            rv.Columns.Add("param5_type", typeof(int));
            rv.Columns.Add("param5_value_key", typeof(int));
            rv.Columns.Add("param5_version_key", typeof(int));
            rv.Columns.Add("program_key", typeof(int));
            rv.Columns.Add("station_key", typeof(int));
            rv.Columns.Add("machine_key", typeof(int));
            rv.Columns.Add("user_key", typeof(int));
            rv.Columns.Add("etl_job_key", typeof(int));
            return rv;
        }

        /// <summary>
        /// Forbids DBNull in all 28 columns, so rows added to this table need a non-null
        /// AdminAuditId, while -1 keys are still accepted.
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
