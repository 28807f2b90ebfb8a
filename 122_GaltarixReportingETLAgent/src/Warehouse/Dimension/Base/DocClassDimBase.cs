/*
 * Maps rows of the doc_class_dim table, in which each document class name has an integer key.
 * Properties with Specified flags drive partial updates and DataRow changes, while inserts and new
 * rows write every column. GetKey resolves the key in order: the value from SetKeyValue, then the
 * shared DocClassDimRegistry looked up by class name, else -1. The insert leaves doc_class_key
 * out, while updates and DataRows carry it.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;

using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.Integration.DTO;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
	internal abstract class DocClassDimBase : IDimension
    {

		private string _docClass;
		private int _etlJobKey;
		
        
		public DocClassDimBase()
		{
			Key = -1;
			IsKeySpecified = false;
			// Setters turn the flags on, so each default is followed by clearing its flag, leaving
			// a fresh object with nothing specified.
			DocClass = "Not set";
			IsDocClassSpecified = false;
			EtlJobKey = -1;
			IsEtlJobKeySpecified = false;
		}

		private int Key { get; set; }

		public bool IsKeySpecified { get; set; }
		

		public bool IsDocClassSpecified { get; set; }
		public string DocClass
		{
			get { return _docClass; }
			set
			{
				_docClass = value;
				IsDocClassSpecified = true;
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
		
		
		
		
        public void SetKeyValue(int key)
        {
            Key = key;
			IsKeySpecified = true;
        }

        /// <summary>
        /// The class name is the value GetKey looks up in the registry.
        /// </summary>
        public string GetNameColumnValue()
        {
            return DocClass;
        }

        public void SetNameColumnValue(string s)
        {
            DocClass = s;
        }

        public string GetNameColumnName()
        {
            return "doc_class";
        }
  

        public string GetKeyColumnName()
        {
            return "doc_class_key";
        }

		public string GetTableName()
		{
			return "doc_class_dim";
		}

		

        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
			// The insert supplies no value for doc_class_key. paramList is expected to hold
			// doc_class and then etl_job_key, as GetInsertParameters returns them.
			return "insert into doc_class_dim (doc_class, etl_job_key) values (" +
			                provider.GetInsertParameterVarsString(paramList) + ") ";		                
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
		{			
            return new List<IDataParameter>() {
				provider.CreateParameter("doc_class", DocClass),
				provider.CreateParameter("etl_job_key", EtlJobKey), }.ToArray();
		}

        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
		{
            List<IDataParameter> parameters = new List<IDataParameter>();

			if (this.IsDocClassSpecified) parameters.Add(provider.CreateParameter("doc_class", DocClass));
			if (this.IsEtlJobKeySpecified) parameters.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
			// The key is added last and only after SetKeyValue, and GetUpdateString moves it into
			// the where clause. For example, after SetKeyValue(5) with only DocClass set, the
			// result is "update doc_class_dim set doc_class = <ph> where doc_class_key = <ph> "
			// with the key parameter holding 5.
			if (this.IsKeySpecified) parameters.Add(provider.CreateParameter("doc_class_key", Key));

            return parameters.ToArray();
		}
        
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder sql = new StringBuilder(String.Format("update {0} set ", GetTableName()));
            // "1 = 2" keeps the update from matching any row when no doc_class_key parameter was
            // passed.
            string whereClause = String.Format(" where 1 = 2 ");
            
            foreach (IDataParameter p in paramList)
            {
                if (p.ParameterName != this.GetKeyColumnName())
                {
                    sql.Append(p.ParameterName + " = " + provider.FormatParamPlaceHolder(p.ParameterName) + ",");
                }
                else
                {
                    whereClause = String.Format(" where {0} = {1} ", p.ParameterName, provider.FormatParamPlaceHolder(p.ParameterName));
                }
            }

            // Trims the comma after the last assignment before the where clause is appended.
            return sql.ToString().Remove(sql.Length - 1) + whereClause; ;
        }
        
		public int GetKey()
        {
            // For example, with no SetKeyValue call and DocClass "Invoice" mapped to 7 in the
            // registry, this returns 7; a name missing from the registry returns -1.
            if (Key != -1)
                return Key;

            if (DimensionLookupRegistry.DocClassDimRegistry.ContainsKey(GetNameColumnValue()))
                return DimensionLookupRegistry.DocClassDimRegistry[GetNameColumnValue()];

            return -1;
        }

        public DataRow MapNewDataRow(DataTable table)
		{
			DataRow r = table.NewRow();
				
			// Key is still -1 here unless SetKeyValue ran, so such rows carry -1 in doc_class_key.
			// The row is also added to the table.
			r["doc_class_key"] = this.Key;
			r["doc_class"] = this.DocClass;
			r["etl_job_key"] = this.EtlJobKey;
			
            table.Rows.Add(r);
			return r;
		}
		
		public void MapUpdateDataRow(DataRow row)
		{
			// Only flagged values overwrite the existing row.
			if (this.IsKeySpecified)            row["doc_class_key"] = this.Key;
			if (this.IsDocClassSpecified)       row["doc_class"] = this.DocClass;
			if (this.IsEtlJobKeySpecified)      row["etl_job_key"] = this.EtlJobKey;	
		}
        
        public DataTable CreateTableSchema()
        {
            DataTable t = new DataTable(GetTableName());
            return CreateTableSchema(t);
        }
        
        /// <summary>
        /// Renames the given table and adds the three columns to it; a table that already has these
        /// names makes Columns.Add throw DuplicateNameException.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {

			rv.TableName = GetTableName();
            DataColumn c;
			c = rv.Columns.Add("doc_class_key", typeof(Int32));
			c = rv.Columns.Add("doc_class", typeof(string));
			c = rv.Columns.Add("etl_job_key", typeof(Int32));
			
            return rv;
        }

        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable t = new DataTable(GetTableName());
            DataColumn c;

			// Same three columns as CreateTableSchema, but each rejects DBNull.
			c = t.Columns.Add("doc_class_key", typeof(Int32));
			c.AllowDBNull = false;
			c = t.Columns.Add("doc_class", typeof(string));
			c.AllowDBNull = false;
			c = t.Columns.Add("etl_job_key", typeof(Int32));
			c.AllowDBNull = false;
			
            return t;
        }
        
		public IDictionary<string, int> GetRegistry()
        {
            return DimensionLookupRegistry.DocClassDimRegistry;
        }
    }
}
