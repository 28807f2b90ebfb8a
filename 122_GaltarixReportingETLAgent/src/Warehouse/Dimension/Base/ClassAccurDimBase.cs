/*
 * Describes one class_accur_dim row, made of three flags and an ETL job key, for the warehouse
 * loader: table and key names, insert and update SQL with parameter lists, DataTable schemas and
 * row mapping. Each column setter also raises its Is...Specified flag, and the update paths write
 * only flagged columns. The key class_accur_key is not in the insert statement. It enters updates
 * and mapped rows once SetKeyValue has stored it, and without it GetKey falls back to
 * DimensionLookupRegistry by the name column value.
 */
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    /// <summary>
    /// Base class for the classification accuracy dimension.
    /// </summary>
    internal abstract partial class ClassAccurDimBase : IDimension
    {
        private bool _isConf;
        private bool _isCorr;
        private bool _isReviewed;
        private int _etlJobKey;

          public ClassAccurDimBase()
          {
              // Setters mark columns as specified, so each flag is reset right after its default
              // is assigned. The defaults are false for the three flags and -1 for the key and the
              // job key.
              Key = -1;
              IsKeySpecified = false;
              IsConf = false;
              IsIsConfSpecified = false;
              IsCorr = false;
              IsIsCorrSpecified = false;
              IsReviewed = false;
              IsIsReviewedSpecified = false;
              EtlJobKey = -1;
              IsEtlJobKeySpecified = false;
          }
        
        /// <summary>
        /// Holds the surrogate key passed to SetKeyValue; -1 means none has been stored.
        /// </summary>
        private int Key { get; set; }

        /// <summary>
        /// Used only when a overridden data column should be inserted through IDbCommand object.
        /// </summary>
        public bool IsKeySpecified { get; set; }

        /// <summary>
        /// Used when inserting data with IDbCommand.
        /// </summary>
        public bool IsIsConfSpecified { get; set; }
        public bool IsConf
        {
            get { return _isConf; }
            set { _isConf = value; IsIsConfSpecified = true; }
        }

        /// <summary>
        /// Used when inserting data with IDbCommand.
        /// </summary>
        public bool IsIsCorrSpecified { get; set; }
        public bool IsCorr
        {
            get { return _isCorr; }
            set { _isCorr = value; IsIsCorrSpecified = true; }
        }

        /// <summary>
        /// Used when inserting data with IDbCommand.
        /// </summary>
        public bool IsIsReviewedSpecified { get; set; }
        public bool IsReviewed
        {
            get { return _isReviewed; }
            set { _isReviewed = value; IsIsReviewedSpecified = true; }
        }

        /// <summary>
        /// Used when inserting data with IDbCommand.
        /// </summary>
        public bool IsEtlJobKeySpecified { get; set; }
        public int EtlJobKey
        {
            get { return _etlJobKey; }
            set { _etlJobKey = value; IsEtlJobKeySpecified = true; }
        }

        #region IDimension implementation
        
        /// <summary>
        /// Raising IsKeySpecified makes the next GetUpdateParameters include class_accur_key, which
        /// GetUpdateString turns into the where clause.
        /// </summary>
        public void SetKeyValue(int key)
        {
            Key = key;
            IsKeySpecified = true;
        }

        public string GetKeyColumnName()
        {
            return "class_accur_key";
        }

        public string GetTableName()
        {
            return "class_accur_dim";
        }

        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // The key column is not listed. Parameter order must match is_conf, is_corr,
            // is_reviewed, etl_job_key, as built by GetInsertParameters.
            return "insert into class_accur_dim (is_conf, is_corr, is_reviewed, etl_job_key) values (" +
                   provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            return new List<IDataParameter>
                {
                    provider.CreateParameter("is_conf", IsConf),
                    provider.CreateParameter("is_corr", IsCorr),
                    provider.CreateParameter("is_reviewed", IsReviewed),
                    provider.CreateParameter("etl_job_key", EtlJobKey)
                }.ToArray();
        }

        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            var arrayList = new List<IDataParameter>();

            if (IsIsConfSpecified)
                arrayList.Add(provider.CreateParameter("is_conf", IsConf));
            if (IsIsCorrSpecified)
                arrayList.Add(provider.CreateParameter("is_corr", IsCorr));
            if (IsIsReviewedSpecified)
                arrayList.Add(provider.CreateParameter("is_reviewed", IsReviewed));
            if (IsEtlJobKeySpecified)
                arrayList.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            // The key comes last, but its position does not matter: GetUpdateString moves it into
            // the where clause wherever it appears.
            if (IsKeySpecified)
                arrayList.Add(provider.CreateParameter("class_accur_key", Key));

            return arrayList.ToArray();
        }

        /// <summary>
        /// Composes the complete SQL expression that shall be used by IDbCommand when this entity is being updated. 
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // With is_reviewed and class_accur_key set, the result is "update class_accur_dim set
            // is_reviewed = <placeholder> where class_accur_key = <placeholder>". Without the key
            // parameter, the where 1 = 2 default keeps the statement from matching any row.
            var t = new StringBuilder(string.Format("update {0} set ", GetTableName()));

            //safeguard condition ... 
            var whereClause = string.Format(" where 1 = 2 ");

            foreach (IDataParameter p in paramList)
            {
                if (p.ParameterName != GetKeyColumnName())
                {
                    t.Append(p.ParameterName + " = " + provider.FormatParamPlaceHolder(p.ParameterName) + ",");
                }
                else //it's the key column
                {
                    whereClause = string.Format(" where {0} = {1} ", p.ParameterName,
                                                provider.FormatParamPlaceHolder(p.ParameterName));
                }
            }

            //remove trailing ','
            return t.ToString().Remove(t.Length - 1) + whereClause;
        }

        public int GetKey()
        {
            // A key from SetKeyValue wins; otherwise the shared registry is checked by the name
            // column value, and -1 means neither source has it.
            if (Key != -1)
                return Key;
            if (DimensionLookupRegistry.ClassAccurDimRegistry.ContainsKey(GetNameColumnValue()))
                return DimensionLookupRegistry.ClassAccurDimRegistry[GetNameColumnValue()];
            return -1;
        }

        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow row = table.NewRow();
            // Key is written even if SetKeyValue was never called, in which case the row gets -1.
            row["class_accur_key"] = Key;
            row["is_conf"] = IsConf;
            row["is_corr"] = IsCorr;
            row["is_reviewed"] = IsReviewed;
            row["etl_job_key"] = EtlJobKey;
            table.Rows.Add(row);
            return row;
        }

        public void MapUpdateDataRow(DataRow row)
        {
            // Only flagged columns are copied, so a partial update leaves the row's other values
            // untouched. The key is copied only after SetKeyValue.
            if (IsKeySpecified)
                row["class_accur_key"] = Key;
            if (IsIsConfSpecified)
                row["is_conf"] = IsConf;
            if (IsIsCorrSpecified)
                row["is_corr"] = IsCorr;
            if (IsIsReviewedSpecified)
                row["is_reviewed"] = IsReviewed;
            if (IsEtlJobKeySpecified)
                row["etl_job_key"] = EtlJobKey;
        }

        public DataTable CreateTableSchema()
        {
            var rv = new DataTable(GetTableName());

            return CreateTableSchema(rv);
        }

        public DataTable CreateTableSchema(DataTable rv)
        {
            // The given table is renamed and gets five columns added; if it already has any of
            // them, Add throws DuplicateNameException.
            rv.TableName = GetTableName();

            rv.Columns.Add("class_accur_key", typeof(int));
            rv.Columns.Add("is_conf", typeof(bool));
            rv.Columns.Add("is_corr", typeof(bool));
            rv.Columns.Add("is_reviewed", typeof(bool));
            rv.Columns.Add("etl_job_key", typeof(int));

            return rv;
        }

        public DataTable CreateTableSchemaWithConstraints()
        {
            var rv = new DataTable(GetTableName());

            // Same five columns as CreateTableSchema, each rejecting DBNull, so adding a row that
            // leaves any of them unset throws NoNullAllowedException.
            DataColumn column = rv.Columns.Add("class_accur_key", typeof(int));
            column.AllowDBNull = false;

            column = rv.Columns.Add("is_conf", typeof(bool));
            column.AllowDBNull = false;

            column = rv.Columns.Add("is_corr", typeof(bool));
            column.AllowDBNull = false;

            column = rv.Columns.Add("is_reviewed", typeof(bool));
            column.AllowDBNull = false;

            column = rv.Columns.Add("etl_job_key", typeof(int));
            column.AllowDBNull = false;


            return rv;
        }

        public IDictionary<string, int> GetRegistry()
        {
            // Returns the shared registry instance itself, so entries added by callers are seen by
            // every later GetKey on this dimension.
            return DimensionLookupRegistry.ClassAccurDimRegistry;
        }

        #endregion
    }
}
