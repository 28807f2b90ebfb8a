/*
 * Holds one batch_field_fact row and tracks, for each column, whether it was assigned. Setters
 * raise a "specified" flag. Inserts always write every column, while the update SQL and parameters
 * and MapUpdateDataRow touch only flagged columns. GetUpdateParameters and GetUpdateString work as
 * a pair: parameter names double as column names, and the key parameter turns into the WHERE
 * clause. The schema methods and MapNewDataRow build DataTables with the same five columns for
 * bulk loading.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact.Base
{
    abstract class BatchFieldFactBase : IFact
    {

        #region Constructors

        /// <summary>
        /// Order matters here. Each property setter raises its flag, so each flag is reset on the
        /// line after its assignment to mark the default as unassigned.
        /// </summary>
        public BatchFieldFactBase()
        {
            Key = -1;
            IsKeySpecified = false;
            BatchKey = -1;
            IsBatchKeySpecified = false;
            FieldKey = -1;
            IsFieldKeySpecified = false;
            FieldValue = "Not set";
            IsFieldValueSpecified = false;
            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }

        #endregion

        #region Properties

        /// <summary>
        /// Private, so it can only be set through SetKeyValue and read through GetKey.
        /// </summary>
        private int Key { get; set; }

        public bool IsKeySpecified { get; set; }

        public bool IsBatchKeySpecified { get; set; }
        private int _batchKey;
        /// <summary>
        /// Assigning any value, even the current one, marks the column for inclusion in updates.
        /// </summary>
        public int BatchKey
        {
            get { return _batchKey; }
            set
            {
                _batchKey = value;
                IsBatchKeySpecified = true;
            }
        }

        public bool IsFieldKeySpecified { get; set; }
        private int _fieldKey;
        public int FieldKey
        {
            get { return _fieldKey; }
            set
            {
                _fieldKey = value;
                IsFieldKeySpecified = true;
            }
        }

        public bool IsFieldValueSpecified { get; set; }
        private string _fieldValue;
        public string FieldValue
        {
            get { return _fieldValue; }
            set
            {
                _fieldValue = value;
                IsFieldValueSpecified = true;
            }
        }

        public bool IsEtlJobKeySpecified { get; set; }
        private int _etlJobKey;
        public int EtlJobKey
        {
            get { return _etlJobKey; }
            set
            {
                _etlJobKey = value;
                IsEtlJobKeySpecified = true;
            }
        }
 

        #endregion

        #region IFact implementations

        public void SetKeyValue(int key)
        {
            this.Key = key;
            this.IsKeySpecified = true;
        }

        /// <summary>
        /// The name-column members throw NotImplementedException, so this fact cannot be used where
        /// a name column is required.
        /// </summary>
        public string GetNameColumnValue()
        {
            throw new NotImplementedException();
        }

        public void SetNameColumnValue(string s)
        {
            throw new NotImplementedException();
        }

        public string GetNameColumnName()
        {
            throw new NotImplementedException();
        }

        public string GetKeyColumnName()
        {
            return "batch_field_key";
        }

        public string GetTableName()
        {
            return "batch_field_fact";
        }

        /// <summary>
        /// Creates an insert SQL statement
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            return "insert into batch_field_fact (batch_key, field_key, field_value, etl_job_key) " +
              "values (" +
                provider.GetInsertParameterVarsString(paramList) +
              ") ";
        }

        /// <summary>
        /// Ignores the flags, so columns never assigned are inserted with their defaults of -1 or
        /// "Not set".
        /// </summary>
        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            List<IDataParameter> paramList =
              new List<IDataParameter>(new IDataParameter[] {
                provider.CreateParameter("batch_key", BatchKey),
                provider.CreateParameter("field_key", FieldKey),
                provider.CreateParameter("field_value", FieldValue),
                provider.CreateParameter("etl_job_key", EtlJobKey)
              });

            return paramList.ToArray();
        }

        /// <summary>
        /// Adds only flagged values, with the key last. For example, setting only FieldValue and
        /// the key gives [field_value, batch_field_key].
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> rv = new List<IDataParameter>();

            if (IsBatchKeySpecified)
            {
                rv.Add(provider.CreateParameter("batch_key", BatchKey));
            }
            if (IsFieldKeySpecified)
            {			
                rv.Add(provider.CreateParameter("field_key", FieldKey));
            }
            if (IsFieldValueSpecified)
            {
                rv.Add(provider.CreateParameter("field_value", FieldValue));
            }
            if (IsEtlJobKeySpecified)
            {
                rv.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            }
            if (IsKeySpecified) {
                rv.Add(provider.CreateParameter("batch_field_key", Key));
            }

            return rv.ToArray();
        }

        /// <summary>
        /// Each non-key parameter becomes "column = placeholder,". The default "1 = 2" matches no
        /// row, so without a key parameter the update changes nothing. With field_value and
        /// batch_field_key the result is "update batch_field_fact set field_value = P where
        /// batch_field_key = P", where P is the provider's placeholder.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder query = new StringBuilder( string.Format("update {0} set ",GetTableName()));
            string whereClause = string.Format(" where 1 = 2 ");

            foreach (IDataParameter param in paramList)
            {
                if (param.ParameterName != GetKeyColumnName())
                {
                    query.Append(param.ParameterName + " = " + provider.FormatParamPlaceHolder(param.ParameterName) +
                        ",");
                }
                else
                {
                    whereClause = string.Format(" where {0} = {1} ", param.ParameterName, provider.FormatParamPlaceHolder(param.ParameterName));                    
                    
                }
            }
            // Remove drops the last character of the SET list, which is the trailing comma.
            return query.ToString().Remove(query.Length - 1) + whereClause;
        }

        public int GetKey()
        {
            return Key;
        }

        /// <summary>
        /// Adds the row to the table as a side effect and writes all columns regardless of flags.
        /// The table must already have the five columns from CreateTableSchema.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow row = table.NewRow();
            
            row["batch_field_key"] = Key;
            row["batch_key"] = BatchKey;
            row["field_key"] = FieldKey;
            row["field_value"] = FieldValue;
            row["etl_job_key"] = EtlJobKey;

            table.Rows.Add(row);
            return row;
        }

        /// <summary>
        /// Only flagged columns are overwritten; every other value in the row is kept.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            if (IsKeySpecified)
            {				
                row["batch_field_key"] = Key;
            }
            if (IsBatchKeySpecified)
            {
                row["batch_key"] = BatchKey;
            }
            if (IsFieldKeySpecified)
            {						
                row["field_key"] = FieldKey;
            }
            if (IsFieldValueSpecified)
            {
                row["field_value"] = FieldValue;
            }
            if (IsEtlJobKeySpecified)
            {
                row["etl_job_key"] = EtlJobKey;
            }
        }

        public DataTable CreateTableSchema()
        {
            DataTable rv = new DataTable(this.GetTableName());
            return CreateTableSchema(rv);           
        }

        /// <summary>
        /// Changes the table passed in, renaming it. It throws DuplicateNameException if any of
        /// these columns already exist.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();
            rv.Columns.Add("batch_field_key", typeof(System.Int32));

            rv.Columns.Add("batch_key", typeof(System.Int32));

            rv.Columns.Add("field_key", typeof(System.Int32));

            rv.Columns.Add("field_value", typeof(System.String));

            rv.Columns.Add("etl_job_key", typeof(System.Int32));

            return rv;
        }

        /// <summary>
        /// Same five columns as CreateTableSchema, but every column rejects null values.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            // Configure data columns
            DataTable rv = new DataTable(this.GetTableName());           
            
            DataColumn datacolumn_batch_field_key = rv.Columns.Add("batch_field_key", typeof(System.Int32));
            datacolumn_batch_field_key.AllowDBNull = false;
            
            DataColumn datacolumn_batch_key = rv.Columns.Add("batch_key", typeof(System.Int32));
            datacolumn_batch_key.AllowDBNull = false;

            DataColumn datacolumn_field_key = rv.Columns.Add("field_key", typeof(System.Int32));
            datacolumn_field_key.AllowDBNull = false;

            DataColumn datacolumn_field_value = rv.Columns.Add("field_value", typeof(System.String));
            datacolumn_field_value.AllowDBNull = false;

            DataColumn datacolumn_etl_job_key = rv.Columns.Add("etl_job_key", typeof(System.Int32));
            datacolumn_etl_job_key.AllowDBNull = false;

            return rv;
        }

        #endregion
    }
}
