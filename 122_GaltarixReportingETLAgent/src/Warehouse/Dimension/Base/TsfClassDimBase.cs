/*
 * Represents one tsf class dimension record and produces what is needed to write it to
 * tsf_class_dim: insert and update SQL, provider parameters, DataRow mapping and table schemas.
 * Setting TsfClass or EtlJobKey raises that column's specified flag, and the constructor clears
 * the flags after writing placeholders. Inserts send both non-key columns every time, while the
 * update members include only specified columns and turn a specified key into the where condition.
 * GetKey returns an assigned key or falls back to the shared name registry.
 */
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    internal abstract class TsfClassDimBase : IDimension
    {
        /// <summary>
        /// Each flag is reset to false after its placeholder because the setters set it to true. -1
        /// stands for no assigned key.
        /// </summary>
        public TsfClassDimBase()
        {
            Key = -1;
            IsKeySpecified = false;
            TsfClass = @"Not set";
            IsTsfClassSpecified = false;
            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }
    
        /// <summary>
        /// Private, so external code sets it only through SetKeyValue, which also marks it
        /// specified.
        /// </summary>
        private int Key { get; set; }    
        public bool IsKeySpecified { get; set; }
        

        private string _tsfClass;
        public bool IsTsfClassSpecified { get; set; }
        public string TsfClass
        {
            get { return _tsfClass; }
            set
            {
                _tsfClass = value;
                IsTsfClassSpecified = true;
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
            return TsfClass;
        }

        public void SetNameColumnValue(string s)
        {
            TsfClass = s;
        }

        public string GetNameColumnName()
        {
            return "tsf_class";
        }

        public string GetKeyColumnName()
        {
            return "tsf_class_key";
        }

        public string GetTableName()
        {
            return "tsf_class_dim";
        }

        /// <summary>
        /// paramList must carry tsf_class then etl_job_key, matching this fixed column list and
        /// GetInsertParameters. The key column is left out of the insert.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            return "insert into tsf_class_dim " +
            "(" +
            "tsf_class, " +
            "etl_job_key " +
            ") " +
            "values (" + provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            return new List<IDataParameter>
                {
                provider.CreateParameter("tsf_class", TsfClass),
                provider.CreateParameter("etl_job_key", EtlJobKey)
                }.ToArray();
        }

        /// <summary>
        /// The key, if specified, comes last and is treated as the filter rather than a column to
        /// set.
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> p = new List<IDataParameter>();
            if (IsTsfClassSpecified) p.Add(provider.CreateParameter("tsf_class", TsfClass));
            if (IsEtlJobKeySpecified) p.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            if (IsKeySpecified) p.Add(provider.CreateParameter("tsf_class_key", Key));
            return p.ToArray();
        }

        /// <summary>
        /// Example: with only tsf_class and tsf_class_key specified, this gives "update
        /// tsf_class_dim set tsf_class = P" and " where tsf_class_key = P ", where P is the
        /// provider placeholder. With no key parameter, "where 1 = 2" matches no rows.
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
            
            // Strips the trailing comma after the last set item.
            return s.ToString().Remove(s.Length - 1) + where;
        }

        /// <summary>
        /// Returns an assigned key first, then the registry entry for the current name, and
        /// otherwise -1.
        /// </summary>
        public int GetKey()
        {
            if (Key != -1) return Key;
            if (DimensionLookupRegistry.TsfClassDimRegistry.ContainsKey(GetNameColumnValue()))
                return DimensionLookupRegistry.TsfClassDimRegistry[GetNameColumnValue()];

            return -1;
        }

        /// <summary>
        /// Fills every column regardless of the flags, so an unassigned Key is written as -1.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow row = table.NewRow();

            row["tsf_class_key"] = Key;
            row["tsf_class"] = TsfClass;
            row["etl_job_key"] = EtlJobKey;
        
            table.Rows.Add(row);

            return row;
        }

        /// <summary>
        /// Only specified values overwrite the row, and any other column keeps its existing value.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            if (IsKeySpecified) row["tsf_class_key"] = Key;
            if (IsTsfClassSpecified) row["tsf_class"] = TsfClass;
            if (IsEtlJobKeySpecified) row["etl_job_key"] = EtlJobKey;
        }

        public DataTable CreateTableSchema()
        {
            DataTable table = new DataTable(GetTableName());
            return CreateTableSchema(table);
        }

        /// <summary>
        /// Sets the table name and adds the three columns without null rules. Column names that
        /// already exist make Columns.Add throw DuplicateNameException.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();

            rv.Columns.Add("tsf_class_key", typeof(int));
            rv.Columns.Add("tsf_class", typeof(string));
            rv.Columns.Add("etl_job_key", typeof(int));

            return rv;
        }

        /// <summary>
        /// Same columns as CreateTableSchema, but none accepts DBNull.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable rv = new DataTable(GetTableName());

            DataColumn pkCol = rv.Columns.Add("tsf_class_key", typeof(int));
            pkCol.AllowDBNull = false;
            DataColumn tsfClassCol = rv.Columns.Add("tsf_class", typeof(string));
            tsfClassCol.AllowDBNull = false;
            DataColumn etlJobCol = rv.Columns.Add("etl_job_key", typeof(int));
            etlJobCol.AllowDBNull = false;

            return rv;
        }

        /// <summary>
        /// Hands out the registry that GetKey uses for name lookups.
        /// </summary>
        public IDictionary<string, int> GetRegistry()
        {
            return DimensionLookupRegistry.TsfClassDimRegistry;
        }

        #endregion
    }
}
