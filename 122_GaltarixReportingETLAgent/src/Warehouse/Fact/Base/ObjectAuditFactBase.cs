/*
 * Holds one row of the object_audit_fact table and turns it into SQL text, provider-built
 * parameters and ADO.NET DataRows. Each column has a value and a "specified" flag, and every
 * property setter raises that flag. The insert methods always send the sixteen non-key columns.
 * The update methods send only the flagged columns, plus the row key once SetKeyValue has been
 * called. GetUpdateParameters and GetUpdateString are meant to be used as a pair: the string
 * builder reads the parameter names to decide which go into the SET list and which one forms the
 * WHERE clause.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Fact.Base
{
    /// <summary>
    /// Base for object audit fact rows: every column except the key is a public property backed by
    /// a field and paired with an Is...Specified flag that the setter raises, so callers can tell
    /// what was assigned from defaults.
    /// </summary>
    abstract class ObjectAuditFactBase : IFact
    {
        #region Constructors

        /// <summary>
        /// Starts every key column at -1, sequence_num at 0 and is_interactive at false, with all
        /// flags cleared.
        /// </summary>
        public ObjectAuditFactBase()
        {
            Key = -1;
            IsKeySpecified = false;            
                    
            // Each flag is cleared after its property is assigned because the setter sets the flag
            // to true; swapping the two lines would leave every column marked as specified and
            // every column would go into updates.
            this.BatchKey = -1;
            this.IsBatchKeySpecified = false;
            
            this.FolderKey = -1;
            this.IsFolderKeySpecified = false;
            
            this.DocKey = -1;
            this.IsDocKeySpecified = false;
            
            this.PageKey = -1;
            this.IsPageKeySpecified = false;
            
            this.DateKey = -1;
            this.IsDateKeySpecified = false;
            
            this.TimeKey = -1;
            this.IsTimeKeySpecified = false;
            
            this.UserKey = -1;
            this.IsUserKeySpecified = false;
            
            this.ModKey = -1;
            this.IsModKeySpecified = false;
            
            this.StationKey = -1;
            this.IsStationKeySpecified = false;
            
            this.MachineKey = -1;
            this.IsMachineKeySpecified = false;
            
            this.ObjectActionKey = -1;
            this.IsObjectActionKeySpecified = false;
            
            this.RejectNoteKey = -1;
            this.IsRejectNoteKeySpecified = false;
            
            this.ExportModKey = -1;
            this.IsExportModKeySpecified = false;
            
            this.IsInteractive = false;
            this.IsIsInteractiveSpecified = false;
            
            // Unlike the key columns, sequence_num defaults to 0 rather than -1.
            this.SequenceNum = 0;
            this.IsSequenceNumSpecified = false;
            
            this.EtlJobKey = -1;
            this.IsEtlJobKeySpecified = false;
                        
        }

        #endregion

        #region Public Members
        /// <summary>
        /// Row key for object_audit_key; it can only be set through SetKeyValue and read through
        /// GetKey, and it is never part of the insert.
        /// </summary>
        private int Key { get; set; }
        public bool IsKeySpecified { get; set;  }
        public bool IsBatchKeySpecified { get; set;  }
        private int _batchKey;
        /// <summary>
        /// The setter pattern repeated below: assigning the value, even the same value, also marks
        /// the column as specified for GetUpdateParameters and MapUpdateDataRow.
        /// </summary>
        public int BatchKey { get { return _batchKey; } set { _batchKey = value; IsBatchKeySpecified = true; } }

        public bool IsFolderKeySpecified { get; set;  }
        private int _folderKey;
        public int FolderKey { get { return _folderKey; } set { _folderKey = value; IsFolderKeySpecified = true; } }

        public bool IsDocKeySpecified { get; set;  }
        private int _docKey;
        public int DocKey { get { return _docKey; } set { _docKey = value; IsDocKeySpecified = true; } }

        public bool IsPageKeySpecified { get; set;  }
        private int _pageKey;
        public int PageKey { get { return _pageKey; } set { _pageKey = value; IsPageKeySpecified = true; } }

        public bool IsDateKeySpecified { get; set;  }
        private int _dateKey;
        public int DateKey { get { return _dateKey; } set { _dateKey = value; IsDateKeySpecified = true; } }

        public bool IsTimeKeySpecified { get; set;  }
        private int _timeKey;
        public int TimeKey { get { return _timeKey; } set { _timeKey = value; IsTimeKeySpecified = true; } }

        public bool IsUserKeySpecified { get; set;  }
        private int _userKey;
        public int UserKey { get { return _userKey; } set { _userKey = value; IsUserKeySpecified = true; } }

        public bool IsModKeySpecified { get; set;  }
        private int _modKey;
        public int ModKey { get { return _modKey; } set { _modKey = value; IsModKeySpecified = true; } }

        public bool IsStationKeySpecified { get; set;  }
        private int _stationKey;
        public int StationKey { get { return _stationKey; } set { _stationKey = value; IsStationKeySpecified = true; } }

        public bool IsMachineKeySpecified { get; set;  }
        private int _machineKey;
        public int MachineKey { get { return _machineKey; } set { _machineKey = value; IsMachineKeySpecified = true; } }

        public bool IsObjectActionKeySpecified { get; set;  }
        private int _objectActionKey;
        public int ObjectActionKey { get { return _objectActionKey; } set { _objectActionKey = value; IsObjectActionKeySpecified = true; } }

        public bool IsRejectNoteKeySpecified { get; set;  }
        private int _rejectNoteKey;
        public int RejectNoteKey { get { return _rejectNoteKey; } set { _rejectNoteKey = value; IsRejectNoteKeySpecified = true; } }

        public bool IsExportModKeySpecified { get; set;  }
        private int _exportModKey;
        public int ExportModKey { get { return _exportModKey; } set { _exportModKey = value; IsExportModKeySpecified = true; } }

        public bool IsIsInteractiveSpecified { get; set;  }
        private bool _isInteractive;
        public bool IsInteractive { get { return _isInteractive; } set { _isInteractive = value; IsIsInteractiveSpecified = true; } }

        public bool IsSequenceNumSpecified { get; set;  }
        private int _sequenceNum;
        public int SequenceNum { get { return _sequenceNum; } set { _sequenceNum = value; IsSequenceNumSpecified = true; } }

        public bool IsEtlJobKeySpecified { get; set;  }
        private int _etlJobKey;
        public int EtlJobKey { get { return _etlJobKey; } set { _etlJobKey = value; IsEtlJobKeySpecified = true; } }
                
        /// <summary>
        /// Sets the key and marks it specified, which lets GetUpdateParameters add the key
        /// parameter that GetUpdateString turns into the WHERE clause.
        /// </summary>
        public void SetKeyValue(int key)
        {
            Key = key;
            IsKeySpecified = true;
        }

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

        /// <summary>
        /// This name is compared against parameter names in GetUpdateString, so it must match the
        /// name used when the key parameter is created.
        /// </summary>
        public string GetKeyColumnName()
        {
            return "object_audit_key";
        }

        public string GetTableName()
        {
            return "object_audit_fact";
        }

        /// <summary>
        /// The column list must stay in the same order as the parameters from GetInsertParameters,
        /// because the provider builds the placeholder list from paramList in order.
        /// object_audit_key is not listed, so the insert does not supply the key.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            return
                    "insert into object_audit_fact " +
                    "(" +
                    "batch_key, folder_key, doc_key, page_key, date_key, time_key, user_key, mod_key, station_key, machine_key, object_action_key, reject_note_key, export_mod_key, is_interactive, sequence_num, etl_job_key) values " +    
                    "(" + provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        /// <summary>
        /// Always returns all sixteen non-key parameters whatever the flags say, so unassigned
        /// columns are inserted with their constructor defaults (-1, 0 or false).
        /// </summary>
        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            return new List<IDataParameter>(new IDataParameter[]
                    {                        
                    provider.CreateParameter("batch_key", BatchKey),
                    provider.CreateParameter("folder_key", FolderKey),
                    provider.CreateParameter("doc_key", DocKey),
                    provider.CreateParameter("page_key", PageKey),
                    provider.CreateParameter("date_key", DateKey),
                    provider.CreateParameter("time_key", TimeKey),
                    provider.CreateParameter("user_key", UserKey),
                    provider.CreateParameter("mod_key", ModKey),
                    provider.CreateParameter("station_key", StationKey),
                    provider.CreateParameter("machine_key", MachineKey),
                    provider.CreateParameter("object_action_key", ObjectActionKey),
                    provider.CreateParameter("reject_note_key", RejectNoteKey),
                    provider.CreateParameter("export_mod_key", ExportModKey),
                    provider.CreateParameter("is_interactive", IsInteractive),
                    provider.CreateParameter("sequence_num", SequenceNum),
                    provider.CreateParameter("etl_job_key", EtlJobKey)                   })
            .ToArray();
        }

        /// <summary>
        /// Builds parameters only for columns whose flag is set. Example: with BatchKey = 5
        /// assigned and SetKeyValue(7) called, the result is batch_key = 5 followed by
        /// object_audit_key = 7. If nothing was assigned and no key was set, the array is empty.
        /// </summary>
        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> list = new List<IDataParameter>();
            if (IsBatchKeySpecified)
                list.Add(provider.CreateParameter("batch_key", BatchKey));
            if (IsFolderKeySpecified)
                list.Add(provider.CreateParameter("folder_key", FolderKey));
            if (IsDocKeySpecified)
                list.Add(provider.CreateParameter("doc_key", DocKey));
            if (IsPageKeySpecified)
                list.Add(provider.CreateParameter("page_key", PageKey));
            if (IsDateKeySpecified)
                list.Add(provider.CreateParameter("date_key", DateKey));
            if (IsTimeKeySpecified)
                list.Add(provider.CreateParameter("time_key", TimeKey));
            if (IsUserKeySpecified)
                list.Add(provider.CreateParameter("user_key", UserKey));
            if (IsModKeySpecified)
                list.Add(provider.CreateParameter("mod_key", ModKey));
            if (IsStationKeySpecified)
                list.Add(provider.CreateParameter("station_key", StationKey));
            if (IsMachineKeySpecified)
                list.Add(provider.CreateParameter("machine_key", MachineKey));
            if (IsObjectActionKeySpecified)
                list.Add(provider.CreateParameter("object_action_key", ObjectActionKey));
            if (IsRejectNoteKeySpecified)
                list.Add(provider.CreateParameter("reject_note_key", RejectNoteKey));
            if (IsExportModKeySpecified)
                list.Add(provider.CreateParameter("export_mod_key", ExportModKey));
            if (IsIsInteractiveSpecified)
                list.Add(provider.CreateParameter("is_interactive", IsInteractive));
            if (IsSequenceNumSpecified)
                list.Add(provider.CreateParameter("sequence_num", SequenceNum));
            if (IsEtlJobKeySpecified)
                list.Add(provider.CreateParameter("etl_job_key", EtlJobKey));

            // The key parameter is added last and only when set; GetUpdateString finds it by name,
            // not by position.
            if (IsKeySpecified)
                list.Add(provider.CreateParameter("object_audit_key", Key));

            return list.ToArray();
        }

        /// <summary>
        /// Turns each non-key parameter into "name = placeholder," and the key parameter into the
        /// WHERE clause, then removes the final character to drop the trailing comma. Example:
        /// batch_key and object_audit_key give "update object_audit_fact set batch_key = P where
        /// object_audit_key = P2", where P and P2 are the provider's placeholders.
        /// </summary>
        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder builder = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            // Default WHERE clause that is always false, so if paramList has no key parameter the
            // update matches no rows instead of every row in the table.
            string whereClause = string.Format(" where 1 = 2 ");
            foreach (IDataParameter param in paramList)
            {
                // The comparison is exact and case-sensitive, so a key parameter named differently
                // would be treated as a SET column.
                if (param.ParameterName != GetKeyColumnName())
                {

                    builder.Append(param.ParameterName + " = " + provider.FormatParamPlaceHolder(param.ParameterName) + ",");
                }
                else
                {
                    whereClause = string.Format(" where {0} = {1} ", param.ParameterName, provider.FormatParamPlaceHolder(param.ParameterName));
                }
            }
            // Remove(builder.Length - 1) relies on the last appended character being the comma
            // after the final SET item.
            return builder.ToString().Remove(builder.Length - 1) + whereClause;
        }

        public int GetKey()
        {
            return this.Key;
        }

        /// <summary>
        /// Creates a row in the given table and fills every column, including the key, whatever the
        /// flags say. The row is added to table.Rows before it is returned. The table needs these
        /// column names, for example from CreateTableSchema; a missing column throws
        /// ArgumentException.
        /// </summary>
        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow row = table.NewRow();
            // The key is written even if SetKeyValue was never called, so in that case it holds
            // the default int value 0.
            row["object_audit_key"] = Key;

            row["batch_key"] = BatchKey;

            row["folder_key"] = FolderKey;

            row["doc_key"] = DocKey;

            row["page_key"] = PageKey;

            row["date_key"] = DateKey;

            row["time_key"] = TimeKey;

            row["user_key"] = UserKey;

            row["mod_key"] = ModKey;

            row["station_key"] = StationKey;

            row["machine_key"] = MachineKey;

            row["object_action_key"] = ObjectActionKey;

            row["reject_note_key"] = RejectNoteKey;

            row["export_mod_key"] = ExportModKey;

            row["is_interactive"] = IsInteractive;

            row["sequence_num"] = SequenceNum;

            row["etl_job_key"] = EtlJobKey;

            // The row is already part of the table's Rows when the caller gets it, so adding it
            // again would throw.
            table.Rows.Add(row);
            return row;
        }

        /// <summary>
        /// Copies only the flagged columns into an existing row and leaves the others unchanged.
        /// The row is not added to any table, and the key is written only after SetKeyValue.
        /// </summary>
        public void MapUpdateDataRow(DataRow row)
        {
            if (this.IsKeySpecified)
                row["object_audit_key"] = Key;
            if (this.IsBatchKeySpecified)
                row["batch_key"] = BatchKey;
            if (this.IsFolderKeySpecified)
                row["folder_key"] = FolderKey;
            if (this.IsDocKeySpecified)
                row["doc_key"] = DocKey;
            if (this.IsPageKeySpecified)
                row["page_key"] = PageKey;
            if (this.IsDateKeySpecified)
                row["date_key"] = DateKey;
            if (this.IsTimeKeySpecified)
                row["time_key"] = TimeKey;
            if (this.IsUserKeySpecified)
                row["user_key"] = UserKey;
            if (this.IsModKeySpecified)
                row["mod_key"] = ModKey;
            if (this.IsStationKeySpecified)
                row["station_key"] = StationKey;
            if (this.IsMachineKeySpecified)
                row["machine_key"] = MachineKey;
            if (this.IsObjectActionKeySpecified)
                row["object_action_key"] = ObjectActionKey;
            if (this.IsRejectNoteKeySpecified)
                row["reject_note_key"] = RejectNoteKey;
            if (this.IsExportModKeySpecified)
                row["export_mod_key"] = ExportModKey;
            if (this.IsIsInteractiveSpecified)
                row["is_interactive"] = IsInteractive;
            if (this.IsSequenceNumSpecified)
                row["sequence_num"] = SequenceNum;
            if (this.IsEtlJobKeySpecified)
                row["etl_job_key"] = EtlJobKey;

        }

        /// <summary>
        /// Creates a new table named object_audit_fact and fills it through the overload below.
        /// </summary>
        public DataTable CreateTableSchema()
        {
            DataTable rv = new DataTable(GetTableName());
            return CreateTableSchema(rv);
        }

        /// <summary>
        /// Renames the given table and adds all seventeen columns with their CLR types. A table
        /// that already has any of these column names throws DuplicateNameException.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();
            rv.Columns.Add("object_audit_key", typeof(int));
            rv.Columns.Add("batch_key", typeof(int));
            rv.Columns.Add("folder_key", typeof(int));
            rv.Columns.Add("doc_key", typeof(int));
            rv.Columns.Add("page_key", typeof(int));
            rv.Columns.Add("date_key", typeof(int));
            rv.Columns.Add("time_key", typeof(int));
            rv.Columns.Add("user_key", typeof(int));
            rv.Columns.Add("mod_key", typeof(int));
            rv.Columns.Add("station_key", typeof(int));
            rv.Columns.Add("machine_key", typeof(int));
            rv.Columns.Add("object_action_key", typeof(int));
            rv.Columns.Add("reject_note_key", typeof(int));
            rv.Columns.Add("export_mod_key", typeof(int));
            rv.Columns.Add("is_interactive", typeof(bool));
            rv.Columns.Add("sequence_num", typeof(int));
            rv.Columns.Add("etl_job_key", typeof(int));
            return rv;
        }

        /// <summary>
        /// Same columns as CreateTableSchema, but none of them accepts DBNull, so adding a row that
        /// leaves any column empty throws. Rows built by MapNewDataRow fill every column and pass
        /// this check.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable table = new DataTable(GetTableName());
            DataColumn col1 = table.Columns.Add("object_audit_key", typeof(int));
            // The key column is also non-nullable here, so rows must carry object_audit_key even
            // though the insert SQL never sends it.
            col1.AllowDBNull = false;

            DataColumn col2 = table.Columns.Add("batch_key", typeof(int));
            col2.AllowDBNull = false;
            
            DataColumn col3 = table.Columns.Add("folder_key", typeof(int));
            col3.AllowDBNull = false;
            
            DataColumn col4 = table.Columns.Add("doc_key", typeof(int));
            col4.AllowDBNull = false;

            DataColumn col5 = table.Columns.Add("page_key", typeof(int));
            col5.AllowDBNull = false;

            DataColumn col6 = table.Columns.Add("date_key", typeof(int));
            col6.AllowDBNull = false;

            DataColumn col7 = table.Columns.Add("time_key", typeof(int));
            col7.AllowDBNull = false;

            DataColumn col8 = table.Columns.Add("user_key", typeof(int));
            col8.AllowDBNull = false;

            DataColumn col9 = table.Columns.Add("mod_key", typeof(int));
            col9.AllowDBNull = false;

            DataColumn col10 = table.Columns.Add("station_key", typeof(int));
            col10.AllowDBNull = false;

            DataColumn col11 = table.Columns.Add("machine_key", typeof(int));
            col11.AllowDBNull = false;

            DataColumn col12 = table.Columns.Add("object_action_key", typeof(int));
            col12.AllowDBNull = false;

            DataColumn col13 = table.Columns.Add("reject_note_key", typeof(int));
            col13.AllowDBNull = false;

            DataColumn col14 = table.Columns.Add("export_mod_key", typeof(int));
            col14.AllowDBNull = false;

            DataColumn col15 = table.Columns.Add("is_interactive", typeof(bool));
            col15.AllowDBNull = false;

            DataColumn col16 = table.Columns.Add("sequence_num", typeof(int));
            col16.AllowDBNull = false;

            DataColumn col17 = table.Columns.Add("etl_job_key", typeof(int));
            col17.AllowDBNull = false;

            return table;
        }

        #endregion
    }
}
