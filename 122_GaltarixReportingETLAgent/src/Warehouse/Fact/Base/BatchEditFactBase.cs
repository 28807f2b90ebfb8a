/*
 * Maps rows of the batch_edit_fact table, which pairs a batch edit id with a date key, between an
 * object, DataRows and parameterized SQL. Setters mark each property as specified, so update paths
 * write only what was set, while inserts and new DataRows write every column. GetKey has no
 * registry fallback: the key exists only after SetKeyValue has been called.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.Integration.DTO;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Staging.DataTables;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact.Base
{
	internal abstract class BatchEditFactBase : IFact
    {

		private string _batchEditId;
		private int _dateKey;
		
        
		public BatchEditFactBase()
		{
			Key = -1;
			// Defaults assigned through setters turn their flags on, so each flag is turned back
			// off, leaving a fresh object with nothing specified.
			IsKeySpecified = false;
			BatchEditId = "Not set";
			IsBatchEditIdSpecified = false;
			DateKey = -1;
			IsDateKeySpecified = false;
		}

		/// <summary>
		/// Private; only SetKeyValue changes it, and -1 means unset.
		/// </summary>
		private int Key { get; set; }

		public bool IsKeySpecified { get; set; }
		

		public bool IsBatchEditIdSpecified { get; set; }
		public string BatchEditId
		{
			get { return _batchEditId; }
			set
			{
				_batchEditId = value;
				IsBatchEditIdSpecified = true;
			}
		}
		
		
		public bool IsDateKeySpecified { get; set; }
		public int DateKey
		{
			get { return _dateKey; }
			set
			{
				_dateKey = value;
				IsDateKeySpecified = true;
			}
		}
		
		
		
		
        public void SetKeyValue(int key)
        {
            Key = key;
			IsKeySpecified = true;
        }

        /// <summary>
        /// Value identifying the row
        /// </summary>
        public string GetNameColumnValue()
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Value identifying the row
        /// </summary>
        public void SetNameColumnValue(string s)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Column name which hold the row identifier
        /// </summary>
        public string GetNameColumnName()
        {
            throw new NotImplementedException();
        }
  

        public string GetKeyColumnName()
        {
            return "batch_edit_key";
        }

		public string GetTableName()
		{
			return "batch_edit_fact";
		}

		

        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
			// batch_edit_key is not inserted; paramList must follow the batch_edit_id, date_key
			// order of GetInsertParameters.
			return "insert into batch_edit_fact (batch_edit_id, date_key) values (" +
			                provider.GetInsertParameterVarsString(paramList) + ") ";		                
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
		{			
            // Every column goes in, so an unset DateKey inserts -1 and an unset BatchEditId
            // inserts "Not set".
            return new List<IDataParameter>() {
				provider.CreateParameter("batch_edit_id", BatchEditId),
				provider.CreateParameter("date_key", DateKey), }.ToArray();
		}

        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
		{
            List<IDataParameter> parameters = new List<IDataParameter>();

			if (this.IsBatchEditIdSpecified) parameters.Add(provider.CreateParameter("batch_edit_id", BatchEditId));
			if (this.IsDateKeySpecified) parameters.Add(provider.CreateParameter("date_key", DateKey));
			// The key parameter is present only after SetKeyValue, and GetUpdateString uses it as
			// the where condition; without it the update matches no rows.
			if (this.IsKeySpecified) parameters.Add(provider.CreateParameter("batch_edit_key", Key));

            return parameters.ToArray();
		}
        
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder sql = new StringBuilder(String.Format("update {0} set ", GetTableName()));
            // "1 = 2" never holds; it stays in place when no batch_edit_key parameter is passed.
            string whereClause = String.Format(" where 1 = 2 ");
            
            foreach (IDataParameter p in paramList)
            {
                if (p.ParameterName != this.GetKeyColumnName())
                {
                    sql.Append(p.ParameterName + " = " + provider.FormatParamPlaceHolder(p.ParameterName) + ",");
                }
                else
                {
                    // For example, with DateKey set and SetKeyValue(12) called, the result is
                    // "update batch_edit_fact set date_key = <ph> where batch_edit_key = <ph> ".
                    whereClause = String.Format(" where {0} = {1} ", p.ParameterName, provider.FormatParamPlaceHolder(p.ParameterName));
                }
            }

            // Remove drops the final comma of the set list before the where clause is appended.
            return sql.ToString().Remove(sql.Length - 1) + whereClause; ;
        }
        
		public int GetKey()
        {
            // Returns -1 until SetKeyValue is called, with no lookup by name.
            return Key;
        }

        public DataRow MapNewDataRow(DataTable table)
		{
			DataRow r = table.NewRow();
				
			// Key is -1 here unless SetKeyValue ran. The row is also added to the table, not only
			// returned.
			r["batch_edit_key"] = this.Key;
			r["batch_edit_id"] = this.BatchEditId;
			r["date_key"] = this.DateKey;
			
            table.Rows.Add(r);
			return r;
		}
		
		public void MapUpdateDataRow(DataRow row)
		{
			// Only flagged values overwrite the existing row.
			if (this.IsKeySpecified)            row["batch_edit_key"] = this.Key;
			if (this.IsBatchEditIdSpecified)    row["batch_edit_id"] = this.BatchEditId;
			if (this.IsDateKeySpecified)        row["date_key"] = this.DateKey;	
		}
        
        public DataTable CreateTableSchema()
        {
            DataTable t = new DataTable(GetTableName());
            return CreateTableSchema(t);
        }
        
        /// <summary>
        /// Renames the given table and adds three columns to it; repeated column names make
        /// Columns.Add throw DuplicateNameException.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {

			rv.TableName = GetTableName();
            DataColumn c;
			c = rv.Columns.Add("batch_edit_key", typeof(Int32));
			c = rv.Columns.Add("batch_edit_id", typeof(string));
			c = rv.Columns.Add("date_key", typeof(Int32));
			
            return rv;
        }

        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable t = new DataTable(GetTableName());
            DataColumn c;

			// Same columns as CreateTableSchema, but none of them accepts DBNull.
			c = t.Columns.Add("batch_edit_key", typeof(Int32));
			c.AllowDBNull = false;
			c = t.Columns.Add("batch_edit_id", typeof(string));
			c.AllowDBNull = false;
			c = t.Columns.Add("date_key", typeof(Int32));
			c.AllowDBNull = false;
			
            return t;
        }
        
		
    }
}
