/*
 * Maps one row of group_value_dim, keyed by group_value_key and named by group_value, between an
 * object, ADO.NET rows and tables, and parameterised SQL built through an IDBMSProvider. Setters
 * raise Is...Specified flags, so updates carry only assigned columns while inserts and new rows
 * carry all of them. When no key has been set, GetKey looks the group value up in
 * DimensionLookupRegistry.GroupValueDimRegistry. GetRegistry returns that same dictionary.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    internal abstract class GroupValueDimBase : IDimension
    {
        private string _groupValue;
        private int _etlJobKey;

        /// <summary>
        /// Setters flag their values as specified, so each flag is cleared after its assignment;
        /// the defaults "Not set" and -1 therefore count as unassigned.
        /// </summary>
        public GroupValueDimBase()
        {
            Key = -1;
            IsKeySpecified = false;

            GroupValue = "Not set";
            IsGroupValueSpecified = false;

            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }

        // properties
        private int Key { get; set; }
        public bool IsKeySpecified { get; set; }
        public bool IsGroupValueSpecified { get; set; }
        /// <summary>
        /// Serves as the name column: GetNameColumnValue and SetNameColumnValue read and write it,
        /// and GetKey uses it as the registry lookup key.
        /// </summary>
        public string GroupValue
        {
            get { return _groupValue; }
            set
            {
                _groupValue = value;
                IsGroupValueSpecified = true;
            }
        }
        public bool IsEtlJobKeySpecified { get; set; }
        public int EtlJobKey
        {
            get { return _etlJobKey; }
            set
            {
                _etlJobKey = value;
                IsEtlJobKeySpecified = true;
            }
        }
        
        // implement IDimension
        public void SetKeyValue(int key)
        {
            this.Key = key;
            IsKeySpecified = true;
        }
        public string GetNameColumnValue()
        {
            return GroupValue;
        }
        public void SetNameColumnValue(string s)
        {
            GroupValue = s;
        }
        public string GetNameColumnName()
        {
            return "group_value";
        }
        public string GetKeyColumnName()
        {
            return "group_value_key";
        }
        public string GetTableName()
        {
            return "group_value_dim";
        }
        /// <summary>
        /// Inserts only group_value and etl_job_key; the values come from paramList by position,
        /// matching the order used by GetInsertParameters.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            return "insert into " + GetTableName() + " (" +
                "group_value, " +
                "etl_job_key) " +
                "values (" +
                provider.GetInsertParameterVarsString(paramList) +
                ") ";
        }
        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            List<IDataParameter> rv = new List<IDataParameter>();
            rv.Add(provider.CreateParameter("group_value", GroupValue));
            rv.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            return rv.ToArray();
        }
        /// <summary>
        /// The key is added last, and only after SetKeyValue; without it GetUpdateString keeps its
        /// where 1 = 2 clause, so the update matches no row.
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> rv = new List<IDataParameter>();
            if (IsGroupValueSpecified)
                rv.Add(provider.CreateParameter("group_value", GroupValue));
            if (IsEtlJobKeySpecified)
                rv.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            if (IsKeySpecified)
                rv.Add(provider.CreateParameter("group_value_key", Key));
            return rv.ToArray();
        }
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder sqlString = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            string where = string.Format(" where 1 = 2 ");
            foreach (var param in paramList)
            {
                // For group_value plus group_value_key this yields "update group_value_dim set
                // group_value = P where group_value_key = K ", where P and K are the provider's
                // placeholders.
                if (param.ParameterName != GetKeyColumnName())
                {
                    sqlString.Append(param.ParameterName + " = " + provider.FormatParamPlaceHolder(param.ParameterName) + ",");
                }
                else
                    where = string.Format(" where {0} = {1} ", param.ParameterName, provider.FormatParamPlaceHolder(param.ParameterName));
            }
            // Removes the comma left after the last SET assignment.
            string sqlRet = sqlString.ToString().Remove(sqlString.Length - 1) + where;
            return sqlRet;
        }
        public int GetKey()
        {
            // An explicit key wins; otherwise the current group value is looked up. Example: with
            // Key at -1 and the registry mapping "A" to 12, a GroupValue of "A" gives 12 and an
            // unknown value gives -1. Because -1 is the unset marker, SetKeyValue(-1) also falls
            // through to the lookup.
            if (Key != -1) { return Key; }
            if (DimensionLookupRegistry.GroupValueDimRegistry.ContainsKey(GetNameColumnValue()))
            {
                return DimensionLookupRegistry.GroupValueDimRegistry[GetNameColumnValue()];
            }
            return -1;
        }
        /// <summary>
        /// Writes every column, including a key of -1 when none was set, and appends the row to the
        /// table.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow dr = table.NewRow();
            dr["group_value_key"] = Key;
            dr["group_value"] = GroupValue;
            dr["etl_job_key"] = EtlJobKey;
            table.Rows.Add(dr);
            return dr;
        }
        public void MapUpdateDataRow(DataRow row)
        {
            if (IsKeySpecified)
                row["group_value_key"] = Key;
            if (IsGroupValueSpecified)
                row["group_value"] = GroupValue;
            if (IsEtlJobKeySpecified)
                row["etl_job_key"] = EtlJobKey;
        }
        public DataTable CreateTableSchema()
        {
            DataTable dimensionTable = new DataTable(GetTableName());
            return CreateTableSchema(dimensionTable);
        }
        /// <summary>
        /// Renames the given table and adds three columns to it; existing columns with the same
        /// names make Columns.Add throw.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();
            rv.Columns.Add("group_value_key", typeof(Int32));
            rv.Columns.Add("group_value", typeof(string));
            rv.Columns.Add("etl_job_key", typeof(Int32));

            return rv;
        }
        /// <summary>
        /// All three columns reject DBNull; no PrimaryKey is set.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable dimensionTable = new DataTable(GetTableName());
            DataColumn pk = dimensionTable.Columns.Add("group_value_key", typeof(Int32));
            pk.AllowDBNull = false;
            DataColumn c1 = dimensionTable.Columns.Add("group_value", typeof(string));
            c1.AllowDBNull = false;
            DataColumn c2 = dimensionTable.Columns.Add("etl_job_key", typeof(Int32));
            c2.AllowDBNull = false;
            return dimensionTable;
        }
        public IDictionary<string, int> GetRegistry()
        {
            return DimensionLookupRegistry.GroupValueDimRegistry;
        }
    }
}
