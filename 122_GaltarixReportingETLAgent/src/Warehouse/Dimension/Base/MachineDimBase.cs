/*
 * Maps one row of machine_dim, keyed by machine_key and named by machine_name, between an object,
 * ADO.NET rows and tables, and parameterised SQL from an IDBMSProvider. Property setters raise
 * Is...Specified flags, so update parameters and row updates include only assigned columns, while
 * inserts and new rows include all of them. GetKey falls back to
 * DimensionLookupRegistry.MachineDimRegistry, looked up by machine name, when no key was set.
 * GetRegistry returns that same dictionary.
 */
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    internal abstract class MachineDimBase : IDimension
    {
        private string _machineName;
        private int _etlJobKey;

        /// <summary>
        /// Each flag is reset after its setter has raised it, so the defaults "Not set" and -1 are
        /// treated as unassigned.
        /// </summary>
        public MachineDimBase()
        {
            Key = -1;
            IsKeySpecified = false;

            MachineName = "Not set";
            IsMachineNameSpecified = false;

            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }

        // properties
        private int Key { get; set; }
        public bool IsKeySpecified { get; set; }
        public bool IsMachineNameSpecified { get; set; }
        /// <summary>
        /// The name column: GetNameColumnValue, SetNameColumnValue and the registry lookup in
        /// GetKey all go through this property.
        /// </summary>
        public string MachineName
        {
            get { return _machineName; }
            set
            {
                _machineName = value;
                IsMachineNameSpecified = true;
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
            return MachineName;
        }
        public void SetNameColumnValue(string s)
        {
            MachineName = s;
        }
        public string GetNameColumnName()
        {
            return "machine_name";
        }
        public string GetKeyColumnName()
        {
            return "machine_key";
        }
        public string GetTableName()
        {
            return "machine_dim";
        }
        /// <summary>
        /// The column list omits machine_key; the placeholders are matched by position to
        /// paramList, which should come from GetInsertParameters.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            return "insert into " + GetTableName() + " (" +
                "machine_name, " +
                "etl_job_key) " +
                "values (" +
                provider.GetInsertParameterVarsString(paramList) +
                ") ";
        }
        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            List<IDataParameter> rv = new List<IDataParameter>();
            rv.Add(provider.CreateParameter("machine_name", MachineName));
            rv.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            return rv.ToArray();
        }
        /// <summary>
        /// Only assigned columns go in, and the key goes last when set; an update built without it
        /// matches no row because of the where 1 = 2 default.
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> rv = new List<IDataParameter>();
            if (IsMachineNameSpecified)
                rv.Add(provider.CreateParameter("machine_name", MachineName));
            if (IsEtlJobKeySpecified)
                rv.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            if (IsKeySpecified)
                rv.Add(provider.CreateParameter("machine_key", Key));
            return rv.ToArray();
        }
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder sqlString = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            string where = string.Format(" where 1 = 2 ");
            foreach (var param in paramList)
            {
                // The key parameter sets the WHERE clause and every other parameter becomes "name
                // = placeholder,". Example: machine_name plus machine_key gives "update
                // machine_dim set machine_name = P where machine_key = K ".
                if (param.ParameterName != GetKeyColumnName())
                {
                    sqlString.Append(param.ParameterName + " = " + provider.FormatParamPlaceHolder(param.ParameterName) + ",");
                }
                else
                    where = string.Format(" where {0} = {1} ", param.ParameterName, provider.FormatParamPlaceHolder(param.ParameterName));
            }
            // Trims the final comma before the WHERE clause is appended.
            string sqlRet = sqlString.ToString().Remove(sqlString.Length - 1) + where;
            return sqlRet;
        }
        public int GetKey()
        {
            // Example: with no key set and the registry mapping "host1" to 5, MachineName "host1"
            // returns 5; a name not in the registry returns -1.
            if (Key != -1) { return Key; }
            if (DimensionLookupRegistry.MachineDimRegistry.ContainsKey(GetNameColumnValue()))
            {
                return DimensionLookupRegistry.MachineDimRegistry[GetNameColumnValue()];
            }
            return -1;
        }
        /// <summary>
        /// Fills every column, with machine_key at -1 if SetKeyValue was never called, and adds the
        /// row to the table.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow dr = table.NewRow();
            dr["machine_key"] = Key;
            dr["machine_name"] = MachineName;
            dr["etl_job_key"] = EtlJobKey;
            table.Rows.Add(dr);
            return dr;
        }
        public void MapUpdateDataRow(DataRow row)
        {
            if (IsKeySpecified)
                row["machine_key"] = Key;
            if (IsMachineNameSpecified)
                row["machine_name"] = MachineName;
            if (IsEtlJobKeySpecified)
                row["etl_job_key"] = EtlJobKey;
        }
        public DataTable CreateTableSchema()
        {
            DataTable dimensionTable = new DataTable(GetTableName());
            return CreateTableSchema(dimensionTable);
        }
        /// <summary>
        /// Adds the three columns to the caller's table after renaming it; the table must not
        /// already contain these column names.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();
            rv.Columns.Add("machine_key", typeof(int));
            rv.Columns.Add("machine_name", typeof(string));
            rv.Columns.Add("etl_job_key", typeof(int));
            
            return rv;
        }
        /// <summary>
        /// The key, name and job key columns all reject DBNull; no primary key constraint is added.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable dimensionTable = new DataTable(GetTableName());
            DataColumn pk = dimensionTable.Columns.Add("machine_key", typeof(int));
            pk.AllowDBNull = false;
            DataColumn c1 = dimensionTable.Columns.Add("machine_name", typeof(string));
            c1.AllowDBNull = false;
            DataColumn c2 = dimensionTable.Columns.Add("etl_job_key", typeof(int));
            c2.AllowDBNull = false;
            return dimensionTable;
        }
        public IDictionary<string, int> GetRegistry()
        {
            return DimensionLookupRegistry.MachineDimRegistry;
        }
    }
}
