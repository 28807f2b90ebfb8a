/*
 * Holds one form type dimension record and builds the SQL, parameters and DataTable shapes for
 * form_type_dim. FormType and EtlJobKey each raise an Is...Specified flag when set. The
 * constructor writes placeholders and then clears those flags. Inserts always send both non-key
 * columns, while update SQL, update parameters and row updates include only specified values, with
 * the key, if specified, becoming the where clause. GetKey uses an assigned key or else looks the
 * name up in the shared registry.
 */
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    internal abstract class FormTypeDimBase : IDimension
    {
        /// <summary>
        /// Clears each flag after its placeholder is written, because the setters raise them. A Key
        /// of -1 lets GetKey tell an unassigned key apart.
        /// </summary>
        public FormTypeDimBase()
        {
            Key = -1;
            IsKeySpecified = false;
            FormType = @"Not set";
            IsFormTypeSpecified = false;
            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }

        private int Key { get; set; }
        public bool IsKeySpecified { get; set; }


        private string _formType;
        public bool IsFormTypeSpecified { get; set; }
        public string FormType
        {
            get { return _formType; }
            set
            {
                _formType = value;
                IsFormTypeSpecified = true;
            }
        }


        private int _etlJobKey;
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

        #region IDimension Members

        public void SetKeyValue(int key)
        {
            Key = key;
            IsKeySpecified = true;
        }

        public string GetNameColumnValue()
        {
            return FormType;
        }

        public void SetNameColumnValue(string s)
        {
            FormType = s;
        }

        public string GetNameColumnName()
        {
            return "form_type";
        }

        public string GetKeyColumnName()
        {
            return "form_type_key";
        }

        public string GetTableName()
        {
            return "form_type_dim";
        }

        /// <summary>
        /// The column list is fixed, so paramList must match GetInsertParameters: form_type, then
        /// etl_job_key. The key column is not inserted.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            return "insert into form_type_dim " +
            "(" +
            "form_type, " +
            "etl_job_key " +
            ") " +
            "values (" + provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            return new List<IDataParameter>
                {
                provider.CreateParameter("form_type", FormType),
                provider.CreateParameter("etl_job_key", EtlJobKey)
                }.ToArray();
        }

        /// <summary>
        /// The key, when specified, is added last and becomes the where condition in
        /// GetUpdateString.
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> p = new List<IDataParameter>();
            if (IsFormTypeSpecified) p.Add(provider.CreateParameter("form_type", FormType));
            if (IsEtlJobKeySpecified) p.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            if (IsKeySpecified) p.Add(provider.CreateParameter("form_type_key", Key));
            return p.ToArray();
        }

        /// <summary>
        /// Example: with form_type, etl_job_key and form_type_key specified, the output is "update
        /// form_type_dim set form_type = P,etl_job_key = P" plus " where form_type_key = P ", where
        /// each P is the provider placeholder for that name. Without the key the default "where 1 =
        /// 2" matches nothing.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder s = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            string where = string.Format(" where 1 = 2 ");
            foreach (IDataParameter p in paramList)
                if (p.ParameterName != GetKeyColumnName())
                    s.Append(p.ParameterName + " = " + provider.FormatParamPlaceHolder(p.ParameterName) + ",");
                else
                    where = string.Format(" where {0} = {1} ", p.ParameterName, provider.FormatParamPlaceHolder(p.ParameterName));

            // Removes the comma that follows the last set item.
            return s.ToString().Remove(s.Length - 1) + where;
        }

        /// <summary>
        /// A key set by SetKeyValue or the constructor other than -1 is returned directly.
        /// Otherwise the registry entry for this form type name is used, or -1 if it has none.
        /// </summary>
        public int GetKey()
        {
            if (Key != -1) return Key;
            if (DimensionLookupRegistry.FormTypeDimRegistry.ContainsKey(GetNameColumnValue()))
                return DimensionLookupRegistry.FormTypeDimRegistry[GetNameColumnValue()];

            return -1;
        }

        /// <summary>
        /// Writes all three columns unconditionally, so Key is written as -1 when no key was
        /// assigned.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow row = table.NewRow();

            row["form_type_key"] = Key;
            row["form_type"] = FormType;
            row["etl_job_key"] = EtlJobKey;

            table.Rows.Add(row);

            return row;
        }

        /// <summary>
        /// Copies only the specified values, so the existing values of other columns in the row are
        /// kept.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            if (IsKeySpecified) row["form_type_key"] = Key;
            if (IsFormTypeSpecified) row["form_type"] = FormType;
            if (IsEtlJobKeySpecified) row["etl_job_key"] = EtlJobKey;
        }

        public DataTable CreateTableSchema()
        {
            DataTable table = new DataTable(GetTableName());
            return CreateTableSchema(table);
        }

        /// <summary>
        /// Renames the given table and adds the three columns without null rules. A column name
        /// already present makes Columns.Add throw DuplicateNameException.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();

            rv.Columns.Add("form_type_key", typeof(int));
            rv.Columns.Add("form_type", typeof(string));
            rv.Columns.Add("etl_job_key", typeof(int));

            return rv;
        }

        /// <summary>
        /// All three columns reject DBNull here, unlike the schema from CreateTableSchema.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable rv = new DataTable(GetTableName());

            DataColumn pkCol = rv.Columns.Add("form_type_key", typeof(int));
            pkCol.AllowDBNull = false;
            DataColumn locationCol = rv.Columns.Add("form_type", typeof(string));
            locationCol.AllowDBNull = false;
            DataColumn etlJobCol = rv.Columns.Add("etl_job_key", typeof(int));
            etlJobCol.AllowDBNull = false;

            return rv;
        }

        /// <summary>
        /// Returns the same registry that GetKey reads from.
        /// </summary>
        public IDictionary<string, int> GetRegistry()
        {
            return DimensionLookupRegistry.FormTypeDimRegistry;
        }

        #endregion
    }
}
