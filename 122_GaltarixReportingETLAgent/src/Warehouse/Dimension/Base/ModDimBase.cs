/*
 * Holds one mod_dim row and moves it between property values, parameterised insert and update SQL,
 * and DataTable rows. Each column setter raises the column's Is...Specified flag. Inserts and
 * MapNewDataRow take every column, while GetUpdateParameters and MapUpdateDataRow take only the
 * flagged ones. GetUpdateParameters builds the list that GetUpdateString splits into set pairs and
 * a where clause on mod_key. The surrogate key is private and can only be set through SetKeyValue;
 * while it is -1, GetKey looks up the mod_id_type value in the static registry that GetRegistry
 * also returns.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    /// <summary>
    /// A mod_dim row: a module (or program) that worked on a batch, keyed by its composed id and type
    /// (see ModDim.ComposeKey).
    /// </summary>
    internal abstract class ModDimBase : IDimension
    {
        /// <summary>
        /// Value of the name column: GetNameColumnValue returns it, so GetKey also uses this string
        /// as its registry lookup key.
        /// </summary>
        private string _modIdType;
        private int _modType;
        private string _modName;
        private string _modId;
        private DateTime _dtLastChange;
        private int _etlJobKey;

        /// <summary>
        /// Each default is assigned through its setter and its flag cleared afterwards, so a new
        /// instance has no column marked as specified.
        /// </summary>
        public ModDimBase()
        {
            // Key is a plain auto-property with no flag logic, so its flag is cleared by hand; -1
            // is the value GetKey reads as "no key".
            Key = -1;
            IsKeySpecified = false;
            // Swapping any setter with the flag line after it would leave that column specified,
            // and its default would then be written by every update.
            ModIdType = "Not set";
            IsModIdTypeSpecified = false;
            ModType = 0;
            IsModTypeSpecified = false;
            ModName = null;
            IsModNameSpecified = false;
            ModId = null;
            IsModIdSpecified = false;
            DtLastChange = new DateTime(1753, 1, 1);
            IsDtLastChangeSpecified = false;
            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }

        /// <summary>
        /// Private, so outside code can only set it through SetKeyValue. The insert methods leave
        /// it out, while MapNewDataRow writes it as held, -1 included.
        /// </summary>
        private int Key { get; set; }
        public bool IsKeySpecified { get; set; }

        public bool IsModIdTypeSpecified { get; set; }
        public string ModIdType
        {
            get { return _modIdType; }
            set { _modIdType = value; IsModIdTypeSpecified = true; }
        }

        public bool IsModTypeSpecified { get; set; }
        public int ModType
        {
            get { return _modType; }
            set { _modType = value; IsModTypeSpecified = true; }
        }

        public bool IsModNameSpecified { get; set; }
        public string ModName
        {
            get { return _modName; }
            set { _modName = value; IsModNameSpecified = true; }
        }

        public bool IsModIdSpecified { get; set; }
        public string ModId
        {
            get { return _modId; }
            set { _modId = value; IsModIdSpecified = true; }
        }

        public bool IsDtLastChangeSpecified { get; set; }
        public DateTime DtLastChange
        {
            get { return _dtLastChange; }
            set { _dtLastChange = value; IsDtLastChangeSpecified = true; }
        }

        public bool IsEtlJobKeySpecified { get; set; }
        public int EtlJobKey
        {
            get { return _etlJobKey; }
            set { _etlJobKey = value; IsEtlJobKeySpecified = true; }
        }

        /// <summary>
        /// Marks the key as specified even for -1. GetUpdateParameters then adds a mod_key
        /// parameter, but GetKey tests the value and still falls back to the registry.
        /// </summary>
        public void SetKeyValue(int key)
        {
            Key = key;
            IsKeySpecified = true;
        }

        public string GetNameColumnValue()
        {
            return ModIdType;
        }

        public void SetNameColumnValue(string s)
        {
            ModIdType = s;
        }

        public string GetNameColumnName()
        {
            return "mod_id_type";
        }

        public string GetKeyColumnName()
        {
            return "mod_key";
        }

        public string GetTableName()
        {
            return "mod_dim";
        }

        /// <summary>
        /// The column list has to match the order of GetInsertParameters; the key is left out, so
        /// the database supplies it.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            return "insert into mod_dim (mod_id_type, mod_type, mod_name, mod_id, dt_last_change, etl_job_key) values (" +
                provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            // Every column goes in whether or not it is specified, in the same order as
            // GetInsertString's column list. An untouched object inserts "Not set", 0, null, null,
            // 1 January 1753 and -1.
            List<IDataParameter> paramList = new List<IDataParameter>();
            paramList.Add(provider.CreateParameter("mod_id_type", ModIdType));
            paramList.Add(provider.CreateParameter("mod_type", ModType));
            paramList.Add(provider.CreateParameter("mod_name", ModName));
            paramList.Add(provider.CreateParameter("mod_id", ModId));
            paramList.Add(provider.CreateParameter("dt_last_change", DtLastChange));
            paramList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            return paramList.ToArray();
        }

        /// <summary>
        /// Only specified values are returned, and the key comes last; GetUpdateString turns it
        /// into the where clause.
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> paramList = new List<IDataParameter>();
            if (IsModIdTypeSpecified)
                paramList.Add(provider.CreateParameter("mod_id_type", ModIdType));
            if (IsModTypeSpecified)
                paramList.Add(provider.CreateParameter("mod_type", ModType));
            if (IsModNameSpecified)
                paramList.Add(provider.CreateParameter("mod_name", ModName));
            if (IsModIdSpecified)
                paramList.Add(provider.CreateParameter("mod_id", ModId));
            if (IsDtLastChangeSpecified)
                paramList.Add(provider.CreateParameter("dt_last_change", DtLastChange));
            if (IsEtlJobKeySpecified)
                paramList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            // GetUpdateString scans every item, so the key's position does not change the SQL;
            // putting it last keeps the set pairs in column order.
            if (IsKeySpecified)
                paramList.Add(provider.CreateParameter("mod_key", Key));
            return paramList.ToArray();
        }

        /// <summary>
        /// Without a key parameter the where clause stays "1 = 2" and the update matches no rows.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder c = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            string where = " where 1 = 2 ";

            // Example: mod_name and mod_key give "update mod_dim set mod_name = placeholder," plus
            // " where mod_key = placeholder ". Every set pair ends with a comma, and the return
            // removes the last one.
            foreach (IDataParameter item in paramList)
            {
                // The key is recognised only by a ParameterName exactly equal to "mod_key", so the
                // provider's parameters must keep the names passed to CreateParameter.
                if (item.ParameterName != GetKeyColumnName())
                    c.Append(item.ParameterName + " = " + provider.FormatParamPlaceHolder(item.ParameterName) + ",");
                else
                    where = string.Format(" where {0} = {1} ", item.ParameterName, provider.FormatParamPlaceHolder(item.ParameterName));
            }

            return c.ToString().Remove(c.Length - 1) + where;
        }

        /// <summary>
        /// An explicit key wins over the registry; a name not in the registry gives -1.
        /// </summary>
        public int GetKey()
        {
            // Example: with Key at -1 and the registry mapping the mod_id_type value to 7, the
            // result is 7. After SetKeyValue(12) the result is 12, whatever the registry holds.
            if (Key != -1)
                return Key;
            if (DimensionLookupRegistry.ModDimRegistry.ContainsKey(GetNameColumnValue()))
                return DimensionLookupRegistry.ModDimRegistry[GetNameColumnValue()];
            return -1;
        }

        public DataRow MapNewDataRow(DataTable table)
        {
            // The table must already have the columns from CreateTableSchema, because the string
            // indexers below throw on an unknown column name.
            DataRow row = table.NewRow();
            row["mod_key"] = Key;
            // Assigning plain null to a DataRow cell throws, so null strings are stored as
            // DBNull.Value.
            row["mod_id_type"] = (object)ModIdType ?? DBNull.Value;
            row["mod_type"] = ModType;
            row["mod_name"] = (object)ModName ?? DBNull.Value;
            row["mod_id"] = (object)ModId ?? DBNull.Value;
            row["dt_last_change"] = DtLastChange;
            row["etl_job_key"] = EtlJobKey;
            // The row is attached to the table before it is returned, so each call adds a row.
            table.Rows.Add(row);
            return row;
        }

        /// <summary>
        /// Copies only the specified values; the other columns of the row keep theirs.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            // A row filled by MapNewDataRow keeps its mod_key unless SetKeyValue has been called
            // on this object.
            if (IsKeySpecified)
                row["mod_key"] = Key;
            if (IsModIdTypeSpecified)
                row["mod_id_type"] = (object)ModIdType ?? DBNull.Value;
            if (IsModTypeSpecified)
                row["mod_type"] = ModType;
            if (IsModNameSpecified)
                row["mod_name"] = (object)ModName ?? DBNull.Value;
            if (IsModIdSpecified)
                row["mod_id"] = (object)ModId ?? DBNull.Value;
            if (IsDtLastChangeSpecified)
                row["dt_last_change"] = DtLastChange;
            if (IsEtlJobKeySpecified)
                row["etl_job_key"] = EtlJobKey;
        }

        public DataTable CreateTableSchema()
        {
            return CreateTableSchema(new DataTable(GetTableName()));
        }

        public DataTable CreateTableSchema(DataTable rv)
        {
            // The table is renamed to mod_dim. It must not already hold any of these columns,
            // since DataColumnCollection.Add throws DuplicateNameException on a repeated name.
            rv.TableName = GetTableName();
            rv.Columns.Add("mod_key", typeof(int));
            rv.Columns.Add("mod_id_type", typeof(string));
            rv.Columns.Add("mod_type", typeof(int));
            rv.Columns.Add("mod_name", typeof(string));
            rv.Columns.Add("mod_id", typeof(string));
            rv.Columns.Add("dt_last_change", typeof(DateTime));
            rv.Columns.Add("etl_job_key", typeof(int));
            return rv;
        }

        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable rv = CreateTableSchema();
            foreach (DataColumn column in rv.Columns)
            {
                // After this loop, mod_id_type, mod_name and mod_id also reject DBNull, which
                // MapNewDataRow writes whenever those strings are null.
                column.AllowDBNull = false;
            }
            return rv;
        }

        public IDictionary<string, int> GetRegistry()
        {
            // This is the same static dictionary GetKey reads and is shared by every mod_dim
            // object, so any entry added through it changes later GetKey results.
            return DimensionLookupRegistry.ModDimRegistry;
        }
    }
}
