/*
 * Describes one row of the reject_note_dim table and builds what is needed to write it:
 * parameterized insert and update SQL, DataTable schemas and DataRow mappings. Each settable value
 * has a flag that records whether it was assigned. The update parameters, the update SQL and
 * MapUpdateDataRow only write columns whose flag is set. GetKey resolves a key from SetKeyValue
 * first, and otherwise from the shared reject-note registry using the note text. Build the
 * parameter array first, then pass that same array to the matching Get...String method.
 */
using Galtarix.Reporting.ETLAgent.DataAccess;
using log4net;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.DorvolinException;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    internal abstract class RejectNoteDimBase : IDimension
    {
        /// <summary>
        /// The RejectNote and EtlJobKey setters raise their flags, so each flag is cleared after
        /// its default is assigned. Swapping that order would leave both defaults marked as
        /// specified.
        /// </summary>
        public RejectNoteDimBase()
        {
            Key = -1;
            IsKeySpecified = false;
            RejectNote = "Not set";
            IsRejectNoteSpecified = false;

            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }

        /// <summary>
        /// -1 means no key has been assigned.
        /// </summary>
        int Key { get; set; }
        public bool IsKeySpecified { get; set; }

        public bool IsRejectNoteSpecified { get; set; }
        private string _rejectNote;
        public string RejectNote
        {
            get { return _rejectNote; }
            // Any assignment marks the note as specified, even when the value is unchanged.
            set { _rejectNote = value; IsRejectNoteSpecified = true; }
        }

        public bool IsEtlJobKeySpecified { get; set; }
        private int _etlJobKey;
        public int EtlJobKey
        {
            get { return _etlJobKey; }
            set { _etlJobKey = value; IsEtlJobKeySpecified = true; }
        }

        /// <summary>
        /// This is the only way to mark the key as specified. Once it is, GetUpdateParameters adds
        /// the key parameter that GetUpdateString turns into the WHERE clause.
        /// </summary>
        public void SetKeyValue(int key)
        {            
            Key = key;
            IsKeySpecified = true;
        }

        public string GetNameColumnValue()
        {
            return RejectNote;
        }

        public void SetNameColumnValue(string s)
        {
            RejectNote = s;
        }

        public string GetNameColumnName()
        {
            return "reject_note";
        }

        public string GetKeyColumnName()
        {
            return "reject_note_key";
        }

        public string GetTableName()
        {
            return "reject_note_dim";
        }

        /// <summary>
        /// reject_note_key is not in the column list, so its value comes from the database. The
        /// placeholders come from the provider for paramList, which should be the two-item array
        /// from GetInsertParameters, in column order.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            return "insert into reject_note_dim (reject_note, etl_job_key) values (" + provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        /// <summary>
        /// Both columns are always sent, whether set or not, so an unset job key goes in as -1.
        /// </summary>
        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            List<IDataParameter> paramList = new List<IDataParameter>() { 
                provider.CreateParameter("reject_note", RejectNote),
                provider.CreateParameter("etl_job_key", EtlJobKey)
            };
            return paramList.ToArray();
        }

        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> paramList = new List<IDataParameter>();
            if (IsRejectNoteSpecified) { paramList.Add(provider.CreateParameter("reject_note", this.RejectNote)); }
            if (IsEtlJobKeySpecified) { paramList.Add(provider.CreateParameter("etl_job_key", this.EtlJobKey)); }
            // The key is added last. GetUpdateString finds it by name, not by position.
            if (IsKeySpecified) { paramList.Add(provider.CreateParameter("reject_note_key", this.Key)); }

            return paramList.ToArray();
        }

        /// <summary>
        /// Each non-key parameter becomes "name = placeholder,", and the last comma is removed at
        /// the end. Example: with the note and key specified, the result is "update reject_note_dim
        /// set reject_note = … where reject_note_key = …" using the provider's placeholders. With
        /// no key parameter the WHERE clause stays 1 = 2, which matches no rows.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder sb = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            string where = string.Format(" where 1 = 2 ");

            foreach (IDataParameter param in paramList)
            {
                if (param.ParameterName != GetKeyColumnName())
                {
                    sb.Append(param.ParameterName + " = " + provider.FormatParamPlaceHolder(param.ParameterName) + ",");
                }
                else
                {
                    where = string.Format(" where {0} = {1} ", param.ParameterName, provider.FormatParamPlaceHolder(param.ParameterName));
                }
            }
            return sb.ToString().Remove(sb.Length - 1) + where;
        }

        /// <summary>
        /// An explicit key wins. Otherwise the note text is looked up in the registry, and -1 is
        /// returned when neither gives a key. A key set to -1 through SetKeyValue also falls
        /// through to the registry.
        /// </summary>
        public int GetKey()
        {
            if (Key != -1) { return Key; }
            if (DimensionLookupRegistry.RejectNoteDimRegistry.ContainsKey(GetNameColumnValue()))
            {
                return DimensionLookupRegistry.RejectNoteDimRegistry[GetNameColumnValue()];
            }
            return -1;
        }

        /// <summary>
        /// All three columns are written regardless of the flags, so an unset key or job key goes
        /// in as -1.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow row = table.NewRow();
            row["reject_note_key"] = this.Key;
            row["reject_note"] = this.RejectNote;
            row["etl_job_key"] = this.EtlJobKey;
            table.Rows.Add(row);

            return row;
        }

        /// <summary>
        /// Columns whose flags are not set keep their current values in the row.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            if (this.IsKeySpecified) { row["reject_note_key"] = this.Key; };
            if (this.IsRejectNoteSpecified) { row["reject_note"] = this.RejectNote; };
            if (this.IsEtlJobKeySpecified) { row["etl_job_key"] = this.EtlJobKey; };
        }

        public DataTable CreateTableSchema()
        {
            DataTable table = new DataTable(GetTableName());
            return CreateTableSchema(table);
        }

        /// <summary>
        /// The given table is renamed and these three columns are added. If the table already has
        /// any of these column names, Columns.Add throws.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();
            rv.Columns.Add("reject_note_key", typeof(Int32));
            rv.Columns.Add("reject_note", typeof(String));
            rv.Columns.Add("etl_job_key", typeof(Int32));
            return rv;
        }
        
        /// <summary>
        /// Same columns as CreateTableSchema, but none of them accepts DBNull.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable table = new DataTable(GetTableName());
            DataColumn column;
            column = table.Columns.Add("reject_note_key", typeof(Int32));
            column.AllowDBNull = false;
            column = table.Columns.Add("reject_note", typeof(String));
            column.AllowDBNull = false;
            column = table.Columns.Add("etl_job_key", typeof(Int32));
            column.AllowDBNull = false;
            return table;
        }

        /// <summary>
        /// This is the same registry that GetKey reads from.
        /// </summary>
        public IDictionary<string, int> GetRegistry()
        {
            return DimensionLookupRegistry.RejectNoteDimRegistry;
        }
    }
}
