/*
 * Maps one row of the etl_job table between an in-memory object, ADO.NET DataRow and DataTable
 * objects, and parameterised insert and update SQL built through an IDBMSProvider. Each data
 * property has an Is...Specified flag that its setter raises. GetUpdateParameters, GetUpdateString
 * and MapUpdateDataRow therefore touch only columns assigned after construction, while inserts and
 * new rows always carry every column. The key lives in a private property that only SetKeyValue
 * writes and only GetKey reads. The name-column and registry members of IDimension throw
 * NotSupportedException here.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    /// <summary>
    /// Base class for etl_job
    /// </summary>
    internal abstract class EtlJobBase : IDimension
    {
        /// <summary>
        /// Backing fields for the tracked properties; write them through the properties so the
        /// matching Specified flag is raised.
        /// </summary>
        private int _etlStatus;
        private DateTime? _etlStartTime;
        private DateTime? _etlEndTime;
        private string _etlServerName;

        /// <summary>
        /// Every setter sets its Specified flag to true, so each flag is cleared only after its
        /// property is assigned; swapping the two lines of any pair would leave a default value
        /// counted as specified.
        /// </summary>
        public EtlJobBase()
        {
            Key = -1;
            IsKeySpecified = false;

            EtlStatus = 0;
            IsEtlStatusSpecified = false;
            EtlStartTime = null;
            IsEtlStartTimeSpecified = false;
            EtlEndTime = null;
            IsEtlEndTimeSpecified = false;
            EtlServerName = null;
            IsEtlServerNameSpecified = false;

        }

        // properties
        private int Key { get; set; }
        /// <summary>
        /// SetKeyValue raises this flag, and only then does GetUpdateParameters add etl_job_key,
        /// which GetUpdateString turns into the WHERE condition.
        /// </summary>
        public bool IsKeySpecified { get; set; }
        public bool IsEtlStatusSpecified { get; set; }
        public int EtlStatus
        {
            get { return _etlStatus; }
            set
            {
                _etlStatus = value;
                IsEtlStatusSpecified = true;
            }
        }
        public bool IsEtlStartTimeSpecified { get; set; }
        public DateTime? EtlStartTime
        {
            get { return _etlStartTime; }
            set
            {
                _etlStartTime = value;
                IsEtlStartTimeSpecified = true;
            }
        }
        public bool IsEtlEndTimeSpecified { get; set; }
        public DateTime? EtlEndTime
        {
            get { return _etlEndTime; }
            set
            {
                _etlEndTime = value;
                IsEtlEndTimeSpecified = true;
            }
        }
        public bool IsEtlServerNameSpecified { get; set; }
        public string EtlServerName
        {
            get
            { return _etlServerName; }
            set
            {
                _etlServerName = value;
                IsEtlServerNameSpecified = true;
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
            // This dimension has no name column, so the three name-column members throw instead of
            // returning a value.
            throw new NotSupportedException();
        }
        public void SetNameColumnValue(string s)
        {
            throw new NotSupportedException();
        }
        public string GetNameColumnName()
        {
            throw new NotSupportedException();
        }
        public string GetKeyColumnName()
        {
            return "etl_job_key";
        }
        public string GetTableName()
        {
            return "etl_job";
        }
        /// <summary>
        /// The column list is fixed and leaves out etl_job_key; the values come from paramList by
        /// position, so it has to hold the four parameters from GetInsertParameters in that same
        /// order.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            return "insert into " + GetTableName() + " (" +
                "etl_status, " +
                "etl_start_time, " +
                "etl_end_time, " +
                "etl_server_name) " +
                "values (" +
                provider.GetInsertParameterVarsString(paramList) +
                ") ";
        }
        /// <summary>
        /// Adds all four columns whatever their Specified flags, in the order GetInsertString lists
        /// them; unset values go in as their defaults, 0 or null.
        /// </summary>
        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            List<IDataParameter> rv = new List<IDataParameter>();
            rv.Add(provider.CreateParameter("etl_status", EtlStatus));
            rv.Add(provider.CreateParameter("etl_start_time", EtlStartTime));
            rv.Add(provider.CreateParameter("etl_end_time", EtlEndTime));
            rv.Add(provider.CreateParameter("etl_server_name", EtlServerName));
            return rv.ToArray();
        }
        /// <summary>
        /// Adds only assigned columns, with the key last when SetKeyValue has been called; the
        /// array is meant for GetUpdateString.
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> rv = new List<IDataParameter>();
            if (IsEtlStatusSpecified)
                rv.Add(provider.CreateParameter("etl_status", EtlStatus));
            if (IsEtlStartTimeSpecified)
                rv.Add(provider.CreateParameter("etl_start_time", EtlStartTime));
            if (IsEtlEndTimeSpecified)
                rv.Add(provider.CreateParameter("etl_end_time", EtlEndTime));
            if (IsEtlServerNameSpecified)
                rv.Add(provider.CreateParameter("etl_server_name", EtlServerName));
            if (IsKeySpecified)
                rv.Add(provider.CreateParameter("etl_job_key", Key));
            return rv.ToArray();
        }
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder sqlString = new StringBuilder(String.Format("update {0} set ", GetTableName()));
            // The default WHERE clause matches no row, so without a key parameter the update
            // changes nothing rather than every row.
            string where = String.Format(" where 1 = 2 ");
            foreach (var param in paramList)
            {
                // Parameter names double as column names: the key parameter becomes the WHERE
                // condition and every other one a SET assignment. For etl_status plus etl_job_key
                // the result is "update etl_job set etl_status = P where etl_job_key = K ", where
                // P and K are the provider's placeholders.
                if (param.ParameterName != GetKeyColumnName())
                {
                    sqlString.Append(param.ParameterName + " = " + provider.FormatParamPlaceHolder(param.ParameterName) + ",");
                }
                else
                    where = String.Format(" where {0} = {1} ", param.ParameterName, provider.FormatParamPlaceHolder(param.ParameterName));
            }
            // Drops the comma after the last assignment before the WHERE clause is appended.
            string sqlRet = sqlString.ToString().Remove(sqlString.Length - 1) + where;
            return sqlRet;
        }
        /// <summary>
        /// There is no registry lookup here, so this returns -1 until SetKeyValue is called.
        /// </summary>
        public int GetKey()
        {
            return Key;
        }
        /// <summary>
        /// Writes every column and appends the row to the table; null times and a null server name
        /// become DBNull.Value, which a DataRow needs for missing values.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow dr = table.NewRow();
            dr["etl_job_key"] = Key;
            dr["etl_status"] = EtlStatus;
            dr["etl_start_time"] = (object)EtlStartTime ?? DBNull.Value;
            dr["etl_end_time"] = (object)EtlEndTime ?? DBNull.Value;
            dr["etl_server_name"] = (object)EtlServerName ?? DBNull.Value;
            table.Rows.Add(dr);
            return dr;
        }
        /// <summary>
        /// Copies only assigned values onto an existing row and leaves its other columns as they
        /// were.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            if (IsKeySpecified)
                row["etl_job_key"] = Key;
            if (IsEtlStatusSpecified)
                row["etl_status"] = EtlStatus;
            if (IsEtlStartTimeSpecified)
                row["etl_start_time"] = EtlStartTime;
            if (IsEtlEndTimeSpecified)
                row["etl_end_time"] = EtlEndTime;
            if (IsEtlServerNameSpecified)
                row["etl_server_name"] = EtlServerName;
        }
        public DataTable CreateTableSchema()
        {
            DataTable dimensionTable = new DataTable(GetTableName());
            return CreateTableSchema(dimensionTable);
        }
        /// <summary>
        /// Renames the given table and adds the five columns; Columns.Add throws if the table
        /// already has a column with one of these names.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();
            rv.Columns.Add("etl_job_key", typeof(Int32));
            rv.Columns.Add("etl_status", typeof(Int32));
            rv.Columns.Add("etl_start_time", typeof(DateTime));
            rv.Columns.Add("etl_end_time", typeof(DateTime));
            rv.Columns.Add("etl_server_name", typeof(string));
            return rv;
        }
        /// <summary>
        /// Only nullability is set here: key and status reject DBNull, the two times and the server
        /// name allow it, and no PrimaryKey is assigned.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable dimensionTable = new DataTable(GetTableName());
            DataColumn pk = dimensionTable.Columns.Add("etl_job_key", typeof(Int32));
            pk.AllowDBNull = false;
            DataColumn c1 = dimensionTable.Columns.Add("etl_status", typeof(Int32));
            c1.AllowDBNull = false;
            DataColumn c2 = dimensionTable.Columns.Add("etl_start_time", typeof(DateTime));
            c2.AllowDBNull = true;
            DataColumn c3 = dimensionTable.Columns.Add("etl_end_time", typeof(DateTime));
            c3.AllowDBNull = true;
            DataColumn c4 = dimensionTable.Columns.Add("etl_server_name", typeof(string));
            c4.AllowDBNull = true;
            return dimensionTable;
        }
        public IDictionary<string, int> GetRegistry()
        {
            throw new NotSupportedException();
        }
    }
}
