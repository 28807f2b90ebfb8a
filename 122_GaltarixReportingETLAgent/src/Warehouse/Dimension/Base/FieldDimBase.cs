/*
 * Represents one field_dim row: the field name, its job key and its surrogate key. The type turns
 * the row into insert or update SQL with matching parameters, into DataRow values, and into
 * DataTable schemas. Setters record which fields were assigned, and only those reach update
 * parameters and row updates. When no key has been set, GetKey resolves one by name through the
 * shared DimensionLookupRegistry.FieldDimRegistry.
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
    internal abstract class FieldDimBase : IDimension
    {
        string _fieldName;
        int _etlJobKey;

        #region CONST
        public FieldDimBase()
        {
            // Init "unknown" fields
            this.Key = -1;
            this.IsKeySpecified = false;

            this.FieldName = "Not set";
            this.IsFieldNameSpecified = false;

            this.EtlJobKey = -1;
            this.IsEtlJobKeySpecified = false;
        }
        #endregion

        #region PROPERTY

        /// <summary>
        /// Private. It is set only through SetKeyValue, and it stays -1 until then.
        /// </summary>
        private Int32 Key { get; set; }
        public Boolean IsKeySpecified { get; set; }

        public Boolean IsFieldNameSpecified { get; set; }
        public String FieldName
        {
            get { return _fieldName; }
            set
            {
                _fieldName = value;
                IsFieldNameSpecified = true;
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
            return FieldName;
        }

        public void SetNameColumnValue(string s)
        {
            FieldName = s;
        }

        public string GetNameColumnName()
        {
            return "field_name";
        }

        public string GetKeyColumnName()
        {
            return "field_key";
        }

        public string GetTableName()
        {
            return "field_dim";
        }

        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // field_key is not inserted. The parameter list must carry field_name then etl_job_key
            // to match this column list, as GetInsertParameters builds it.
            return "insert into field_dim (field_name, etl_job_key) values (" +
                provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            List<IDataParameter> paramList = new List<IDataParameter>();

            paramList.Add(provider.CreateParameter("field_name", this.FieldName));
            paramList.Add(provider.CreateParameter("etl_job_key", this.EtlJobKey));

            return paramList.ToArray();
        }

        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> paramList = new List<IDataParameter>();

            // Unassigned fields are skipped. The key goes last and becomes the where clause in
            // GetUpdateString rather than a set item.
            if (IsFieldNameSpecified)
                paramList.Add(provider.CreateParameter("field_name", this.FieldName));
            if (IsEtlJobKeySpecified)
                paramList.Add(provider.CreateParameter("etl_job_key", this.EtlJobKey));
            if (IsKeySpecified)
                paramList.Add(provider.CreateParameter("field_key", this.Key));

            return paramList.ToArray();
        }

        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder c = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            // Matches nothing, so without a field_key parameter the generated update affects no
            // rows.
            string where = string.Format(" where 1 = 2 ");

            foreach (IDataParameter item in paramList)
            {
                if (item.ParameterName != GetKeyColumnName())
                    c.Append(item.ParameterName + " = " + provider.FormatParamPlaceHolder(item.ParameterName) + ",");
                else
                    where = string.Format(" where {0} = {1} ", item.ParameterName, provider.FormatParamPlaceHolder(item.ParameterName));
            }

            // Strips the comma after the last set item. For field_name, etl_job_key and field_key,
            // the result is "update field_dim set field_name = placeholder,etl_job_key =
            // placeholder" followed by " where field_key = placeholder ".
            return c.ToString().Remove(c.Length - 1) + where;
        }

        public Int32 GetKey()
        {
            // Any key other than -1 is returned as is. Otherwise the field name is looked up in
            // the shared registry, giving -1 when the name is absent.
            if (Key != -1)
                return Key;

            if (DimensionLookupRegistry.FieldDimRegistry.ContainsKey(GetNameColumnValue()))
                return DimensionLookupRegistry.FieldDimRegistry[GetNameColumnValue()];
            else
                return -1;
        }

        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow newRow = table.NewRow();
            // Writes all three values whether assigned or not, then appends the row to the table.
            newRow["field_key"] = this.Key;
            newRow["field_name"] = this.FieldName;
            newRow["etl_job_key"] = this.EtlJobKey;
            table.Rows.Add(newRow);
            return newRow;
        }

        public void MapUpdateDataRow(DataRow row)
        {
            if (IsKeySpecified)
                row["field_key"] = this.Key;
            if (IsFieldNameSpecified)
                row["field_name"] = this.FieldName;
            if (IsEtlJobKeySpecified)
                row["etl_job_key"] = this.EtlJobKey;
        }

        public DataTable CreateTableSchema()
        {
            DataTable table = new DataTable(this.GetTableName());
            return this.CreateTableSchema(table);
        }

        /// <summary>
        /// Adds the columns to the caller's table and renames it to field_dim. Column names already
        /// present in that table make DataTable throw.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = this.GetTableName();
            rv.Columns.Add("field_key", typeof(Int32));

            rv.Columns.Add("field_name", typeof(String));
            rv.Columns.Add("etl_job_key", typeof(Int32));

            return rv;
        }

        public System.Data.DataTable CreateTableSchemaWithConstraints()
        {
            System.Data.DataTable t = new DataTable(this.GetTableName());

            // Every column is non-nullable here, unlike the plain schema.
            System.Data.DataColumn c = t.Columns.Add("field_key", typeof(System.Int32));
            c.AllowDBNull = false;

            c = t.Columns.Add("field_name", typeof(System.String));
            c.AllowDBNull = false;

            c = t.Columns.Add("etl_job_key", typeof(System.Int32));
            c.AllowDBNull = false;

            return t;
        }

        public IDictionary<String, Int32> GetRegistry()
        {
            return DimensionLookupRegistry.FieldDimRegistry;
        }
        #endregion
    }
    #pragma warning restore 1591
}
