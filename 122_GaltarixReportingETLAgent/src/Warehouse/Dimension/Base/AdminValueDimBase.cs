/*
 * Represents one admin_value_dim row and produces what is needed to write or read it: insert and
 * update parameters with their SQL, DataRow mapping, DataTable schemas and a key lookup. Each
 * settable field has an Is...Specified flag that its setter turns on, so update parameters and row
 * updates carry only assigned fields. Each SQL string is built from a parameter list, so callers
 * pair GetInsertParameters with GetInsertString and GetUpdateParameters with GetUpdateString. Key
 * lookups fall back to the shared name-to-key map in DimensionLookupRegistry.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    #pragma warning disable 1591
    internal abstract class AdminValueDimBase : IDimension
    {
        string _adminValue;
        int _etlJobKey;

        #region CONST
        public AdminValueDimBase()
        {
            // Init "unknown" fields
            this.Key = -1;
            this.IsKeySpecified = false;

            this.AdminValue = "Not set";
            // The AdminValue setter has just marked the field as specified, so the flag is cleared
            // again. This keeps "Not set" a default rather than a real value.
            this.IsAdminValueSpecified = false;

            this.EtlJobKey = -1;
            this.IsEtlJobKeySpecified = false;
        }
        #endregion

        #region PROPERTY

        /// <summary>
        /// Private, so a key can only arrive through SetKeyValue, which also marks it specified. -1
        /// means no key yet.
        /// </summary>
        private Int32 Key { get; set; }
        public Boolean IsKeySpecified { get; set; }

        public Boolean IsAdminValueSpecified { get; set; }
        public String AdminValue
        {
            get { return _adminValue; }
            set
            {
                _adminValue = value;
                IsAdminValueSpecified = true;
            }
        }

        public Boolean IsEtlJobKeySpecified { get; set; }
        public Int32 EtlJobKey
        {
            get { return _etlJobKey; }
            set
            {
                _etlJobKey = value;
                IsEtlJobKeySpecified = true;
            }
        }

        #endregion

        #region INTERFACE IMPLEMENTATION

        public void SetKeyValue(Int32 key)
        {
            Key = key;
            IsKeySpecified = true;
        }

        public string GetNameColumnValue()
        {
            return AdminValue;
        }

        public void SetNameColumnValue(string s)
        {
            AdminValue = s;
        }

        public string GetNameColumnName()
        {
            return "admin_value";
        }

        public string GetKeyColumnName()
        {
            return "admin_value_key";
        }

        public string GetTableName()
        {
            return "admin_value_dim";
        }

        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // The key column is left out, so only the name and job key are inserted. The
            // placeholders come from the provider for the given list, which must hold admin_value
            // then etl_job_key, the order GetInsertParameters uses.
            return "insert into admin_value_dim (admin_value, etl_job_key) values (" +
                provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            List<IDataParameter> paramList = new List<IDataParameter>();

            paramList.Add(provider.CreateParameter("admin_value", this.AdminValue));
            paramList.Add(provider.CreateParameter("etl_job_key", this.EtlJobKey));

            return paramList.ToArray();
        }

        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> paramList = new List<IDataParameter>();

            // Only flagged fields become parameters. The key parameter, added last, is the one
            // GetUpdateString turns into the where clause.
            if (IsAdminValueSpecified)
                paramList.Add(provider.CreateParameter("admin_value", this.AdminValue));
            if (IsEtlJobKeySpecified)
                paramList.Add(provider.CreateParameter("etl_job_key", this.EtlJobKey));
            if (IsKeySpecified)
                paramList.Add(provider.CreateParameter("admin_value_key", this.Key));

            return paramList.ToArray();
        }

        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder c = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            // This default where clause matches no row, so an update built from a list without the
            // key parameter changes nothing.
            string where = string.Format(" where 1 = 2 ");

            foreach (IDataParameter item in paramList)
            {
                if (item.ParameterName != GetKeyColumnName())
                    c.Append(item.ParameterName + " = " + provider.FormatParamPlaceHolder(item.ParameterName) + ",");
                else
                    where = string.Format(" where {0} = {1} ", item.ParameterName, provider.FormatParamPlaceHolder(item.ParameterName));
            }

            // Removes the trailing comma after the last assignment. With admin_value and
            // admin_value_key in the list, the result is "update admin_value_dim set admin_value =
            // placeholder" followed by " where admin_value_key = placeholder ".
            return c.ToString().Remove(c.Length - 1) + where;
        }

        public Int32 GetKey()
        {
            // A directly set key wins. Otherwise the name is looked up in the shared registry, and
            // -1 comes back when neither has one. For example, with no key set and AdminValue "x"
            // registered as 7, the result is 7.
            if (Key != -1)
                return Key;

            if (DimensionLookupRegistry.AdminValueDimRegistry.ContainsKey(GetNameColumnValue()))
                return DimensionLookupRegistry.AdminValueDimRegistry[GetNameColumnValue()];
            else
                return -1;
        }

        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow newRow = table.NewRow();
            // Every column is written, defaults included, so an unset key goes in as -1 and an
            // unset name as "Not set". The row is also added to the table, not just created.
            newRow["admin_value_key"] = this.Key;
            newRow["admin_value"] = this.AdminValue;
            newRow["etl_job_key"] = this.EtlJobKey;
            table.Rows.Add(newRow);
            return newRow;
        }

        public void MapUpdateDataRow(DataRow row)
        {
            if (IsKeySpecified)
                row["admin_value_key"] = this.Key;
            if (IsAdminValueSpecified)
                row["admin_value"] = this.AdminValue;
            if (IsEtlJobKeySpecified)
                row["etl_job_key"] = this.EtlJobKey;
        }
        public DataTable CreateTableSchema()
        {
            DataTable table = new DataTable(this.GetTableName());
            return CreateTableSchema(table);
        }

        /// <summary>
        /// Renames and extends the given table. DataTable throws if a column with one of these
        /// names already exists, so the table passed in must not have them.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = this.GetTableName();
            rv.Columns.Add("admin_value_key", typeof(Int32));

            rv.Columns.Add("admin_value", typeof(String));
            rv.Columns.Add("etl_job_key", typeof(Int32));

            return rv;
        }

        public System.Data.DataTable CreateTableSchemaWithConstraints()
        {
            System.Data.DataTable t = new DataTable(this.GetTableName());

            // Same three columns as CreateTableSchema, but none of them accepts DBNull.
            System.Data.DataColumn c = t.Columns.Add("admin_value_key", typeof(System.Int32));
            c.AllowDBNull = false;

            c = t.Columns.Add("admin_value", typeof(System.String));
            c.AllowDBNull = false;

            c = t.Columns.Add("etl_job_key", typeof(System.Int32));
            c.AllowDBNull = false;

            return t;
        }

        public IDictionary<String, Int32> GetRegistry()
        {
            return DimensionLookupRegistry.AdminValueDimRegistry;
        }
        #endregion
    }
    #pragma warning restore 1591
}
