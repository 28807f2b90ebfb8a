/*
 * Holds one batch class dimension record and builds the SQL text, parameters and DataTable shapes
 * that insert it into or update it in batch_class_dim. Each settable column has an Is...Specified
 * flag that its setter raises. The constructor writes placeholder values and then clears the
 * flags, so only values set afterwards count. The update paths use the flags to touch only
 * specified columns, while the insert paths always send all four non-key columns. When no key has
 * been assigned, GetKey falls back on a shared name-to-key registry.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Util;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    internal abstract class BatchClassDimBase : IDimension
    {
        /// <summary>
        /// Setters raise their flags, so each flag is cleared right after its placeholder is
        /// written. A Key of -1 tells GetKey that no key was assigned.
        /// </summary>
        public BatchClassDimBase()
        {
            Key = -1;
            IsKeySpecified = false;
            BatchClass = @"Not set";
            IsBatchClassSpecified = false;
            BatchClassDescr = null;
            IsBatchClassDescrSpecified = false;
            DtLastChange = new DateTime(1753, 1, 1);
            IsDtLastChangeSpecified = false;
            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }
    
        /// <summary>
        /// Private, so from outside only SetKeyValue can change it, and that also raises
        /// IsKeySpecified.
        /// </summary>
        private int Key { get; set; }    
        public bool IsKeySpecified { get; set; }
        

        private string _batchClass;
        public bool IsBatchClassSpecified { get; set; }
        public string BatchClass
        {
            get { return _batchClass; }
            set
            {
                _batchClass = value;
                IsBatchClassSpecified = true;
            }
        }


        private string _batchClassDescr;
        public bool IsBatchClassDescrSpecified { get; set; }
        public string BatchClassDescr
        {
            get { return _batchClassDescr; }
            set
            {
                _batchClassDescr = value;
                IsBatchClassDescrSpecified = true;
            }
        }


        private DateTime _dtLastChange;
        public bool IsDtLastChangeSpecified { get; set; }
        public DateTime DtLastChange
        {
            get { return _dtLastChange; }
            set
            {
                _dtLastChange = value;
                IsDtLastChangeSpecified = true;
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
            return BatchClass;
        }

        public void SetNameColumnValue(string s)
        {
            BatchClass = s;
        }

        public string GetNameColumnName()
        {
            return "batch_class";
        }

        public string GetKeyColumnName()
        {
            return "batch_class_key";
        }

        public string GetTableName()
        {
            return "batch_class_dim";
        }

        /// <summary>
        /// The column list is fixed, so paramList must hold exactly these four values in this
        /// order, as GetInsertParameters builds them. The key column is not part of the insert.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            return "insert into batch_class_dim " +
            "(" +
            "batch_class, " +
            "batch_class_descr, " +
            "dt_last_change, " +
            "etl_job_key " +
            ") " +
            "values (" + provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            return new List<IDataParameter>
                {
                provider.CreateParameter("batch_class", BatchClass),
                provider.CreateParameter("batch_class_descr", BatchClassDescr),
                provider.CreateParameter("dt_last_change", DtLastChange),
                provider.CreateParameter("etl_job_key", EtlJobKey)
                }.ToArray();
        }

        /// <summary>
        /// Collects only the specified columns. If the key is specified it is added last, and
        /// GetUpdateString turns it into the where clause instead of a set item.
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> p = new List<IDataParameter>();
            if (IsBatchClassSpecified) p.Add(provider.CreateParameter("batch_class", BatchClass));
            if (IsBatchClassDescrSpecified) p.Add(provider.CreateParameter("batch_class_descr", BatchClassDescr));
            if (IsDtLastChangeSpecified) p.Add(provider.CreateParameter("dt_last_change", DtLastChange));
            if (IsEtlJobKeySpecified) p.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            if (IsKeySpecified) p.Add(provider.CreateParameter("batch_class_key", Key));
            return p.ToArray();
        }

        /// <summary>
        /// Example: with batch_class and batch_class_key specified, the result is "update
        /// batch_class_dim set batch_class = P" followed by " where batch_class_key = P ", where P
        /// is the provider's placeholder for that name. With no key parameter, the default "where 1
        /// = 2" matches no rows.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder s = new StringBuilder(string.Format("update {0} set ", GetTableName()));            
            string where = string.Format(" where 1 = 2 ");
            foreach (IDataParameter p in paramList)
                if(p.ParameterName != GetKeyColumnName())
                    s.Append(p.ParameterName + " = " + provider.FormatParamPlaceHolder(p.ParameterName) + ",");
                else
                    where = string.Format(" where {0} = {1} ", p.ParameterName, provider.FormatParamPlaceHolder(p.ParameterName));                
            
            // Cuts the trailing comma left after the last set item, then appends the where clause.
            return s.ToString().Remove(s.Length - 1) + where;
        }

        /// <summary>
        /// An assigned key takes precedence. Otherwise the current name is looked up in the shared
        /// registry, and -1 means neither source knows this batch class.
        /// </summary>
        public int GetKey()
        {
            if (Key != -1) return Key;
            if (DimensionLookupRegistry.BatchClassDimRegistry.ContainsKey(GetNameColumnValue()))
                return DimensionLookupRegistry.BatchClassDimRegistry[GetNameColumnValue()];

            return -1;
        }

        /// <summary>
        /// Writes every column whatever the flags say, including Key, which is still -1 if
        /// SetKeyValue was never called. The row is added to the table only after it is filled.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow row = table.NewRow();

            row["batch_class_key"] = Key;
            row["batch_class"] = BatchClass;
            row["batch_class_descr"] = BatchClassDescr;
            row["dt_last_change"] = DtLastChange;
            row["etl_job_key"] = EtlJobKey;
        
            table.Rows.Add(row);

            return row;
        }

        /// <summary>
        /// Only specified values are copied, so columns never set on this object keep what the row
        /// already holds.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            if (IsKeySpecified) row["batch_class_key"] = Key;
            if (IsBatchClassSpecified) row["batch_class"] = BatchClass;
            if (IsBatchClassDescrSpecified) row["batch_class_descr"] = BatchClassDescr;
            if (IsDtLastChangeSpecified) row["dt_last_change"] = DtLastChange;
            if (IsEtlJobKeySpecified) row["etl_job_key"] = EtlJobKey;
        }

        public DataTable CreateTableSchema()
        {
            DataTable table = new DataTable(GetTableName());
            return CreateTableSchema(table);
        }

        /// <summary>
        /// Renames the given table and adds the five columns with no null rules. A table that
        /// already has one of these column names makes Columns.Add throw DuplicateNameException.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {            
            rv.TableName = GetTableName();

            rv.Columns.Add("batch_class_key", typeof(int));
            rv.Columns.Add("batch_class", typeof(string));
            rv.Columns.Add("batch_class_descr", typeof(string));
            rv.Columns.Add("dt_last_change", typeof(System.DateTime));
            rv.Columns.Add("etl_job_key", typeof(int));

            return rv;
        }

        /// <summary>
        /// Same five columns as CreateTableSchema, but only batch_class_descr accepts DBNull.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable rv = new DataTable(GetTableName());
            
            DataColumn pkCol = rv.Columns.Add("batch_class_key", typeof(int));
            pkCol.AllowDBNull = false;
            DataColumn batchClassCol = rv.Columns.Add("batch_class", typeof(string));
            batchClassCol.AllowDBNull = false;
            DataColumn batchClassDescrCol = rv.Columns.Add("batch_class_descr", typeof(string));
            batchClassDescrCol.AllowDBNull = true;
            DataColumn dtLastChangeCol = rv.Columns.Add("dt_last_change", typeof(System.DateTime));
            dtLastChangeCol.AllowDBNull = false;
            DataColumn etlJobCol = rv.Columns.Add("etl_job_key", typeof(int));
            etlJobCol.AllowDBNull = false;

            return rv;
        }

        /// <summary>
        /// Exposes the same registry that GetKey consults.
        /// </summary>
        public IDictionary<string, int> GetRegistry()
        {
            return DimensionLookupRegistry.BatchClassDimRegistry;
        }

        #endregion
    }
}
