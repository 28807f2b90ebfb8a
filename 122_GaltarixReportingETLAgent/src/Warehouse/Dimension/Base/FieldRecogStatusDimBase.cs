/*
 * Maps one field_recog_status_dim row, a status name with four counters and an ETL job key, to
 * properties and back. It builds insert and update SQL with provider-made parameters, and
 * in-memory DataTable rows and schemas. Every column property raises its Is...Specified flag when
 * set. GetUpdateParameters and MapUpdateDataRow use only flagged columns, so an update sends just
 * what was assigned. The key is kept apart: it is set through SetKeyValue, left out of inserts,
 * and becomes the where clause of updates. GetKey resolves the key from that value or from a
 * shared name-to-key registry.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    internal abstract class FieldRecogStatusDimBase : IDimension
    {
        #region Initialization

        public FieldRecogStatusDimBase()
        {
            //Suppress default logic on IsSpecified
            Key = -1;
            // Each default goes through a setter that raises its flag, so every flag is reset only
            // after its value is written. Reversing a pair would mark that default, such as the 0
            // counters or the -1 job key, as specified and send it in updates.
            IsKeySpecified = false;
            FieldRecogStatusName = "Not set";
            IsFieldRecogStatusNameSpecified = false;
            ValidCorrNum = 0;
            IsValidCorrNumSpecified = false;
            ValidIncorrNum = 0;
            IsValidIncorrNumSpecified = false;
            InvalidCorrNum = 0;
            IsInvalidCorrNumSpecified = false;
            InvalidIncorrNum = 0;
            IsInvalidIncorrNumSpecified = false;
            EtlJobKey = -1;
            IsEtlJobKeySpecified = false;
        }

        #endregion

        #region Fields

        /// <summary>
        /// Holds -1 until SetKeyValue is called; -1 is what GetKey treats as no key. It is private,
        /// so only SetKeyValue can change it.
        /// </summary>
        private int Key { get; set; }
        public bool IsKeySpecified { get; set; }

        public bool IsFieldRecogStatusNameSpecified { get; set; }
        private string _fieldRecogStatusName;
        /// <summary>
        /// This name is also the dimension's name column: GetNameColumnValue and SetNameColumnValue
        /// read and write it, and GetKey looks it up in the registry.
        /// </summary>
        public string FieldRecogStatusName
        {
            get
            {
                return _fieldRecogStatusName;
            }
            set
            {
                _fieldRecogStatusName = value;
                IsFieldRecogStatusNameSpecified = true;
            }
        }

        /// <summary>
        /// ValidCorrNum and the three counters that follow share the same pattern: a backing int
        /// plus a flag that the setter raises. Assigning even the same value marks the column for
        /// update.
        /// </summary>
        public bool IsValidCorrNumSpecified { get; set; }
        private int _validCorrNum;
        public int ValidCorrNum
        {
            get
            {
                return _validCorrNum;
            }
            set
            {
                _validCorrNum = value;
                IsValidCorrNumSpecified = true;
            }
        }
        public bool IsValidIncorrNumSpecified { get; set; }
        private int _validIncorrNum;
        public int ValidIncorrNum
        {
            get
            {
                return _validIncorrNum;
            }
            set
            {
                _validIncorrNum = value;
                IsValidIncorrNumSpecified = true;
            }
        }
        public bool IsInvalidCorrNumSpecified { get; set; }
        private int _invalidCorrNum;
        public int InvalidCorrNum
        {
            get
            {
                return _invalidCorrNum;
            }
            set
            {
                _invalidCorrNum = value;
                IsInvalidCorrNumSpecified = true;
            }
        }
        public bool IsInvalidIncorrNumSpecified { get; set; }
        private int _invalidIncorrNum;
        public int InvalidIncorrNum
        {
            get
            {
                return _invalidIncorrNum;
            }
            set
            {
                _invalidIncorrNum = value;
                IsInvalidIncorrNumSpecified = true;
            }
        }
        public bool IsEtlJobKeySpecified { get; set; }
        private int _etlJobKey;
        /// <summary>
        /// Written as -1 by the constructor but not flagged, so updates leave etl_job_key alone
        /// until a caller assigns it.
        /// </summary>
        public int EtlJobKey
        {
            get
            {
                return _etlJobKey;
            }
            set
            {
                _etlJobKey = value;
                IsEtlJobKeySpecified = true;
            }
        }

        #endregion

        #region IDimension Members
        public void SetKeyValue(int key)
        {
            Key = key;
            IsKeySpecified = true;
        }

        public string GetNameColumnValue()
        {
            return FieldRecogStatusName;
        }

        public void SetNameColumnValue(string s)
        {
            // Goes through the property setter, so setting the name this way also marks
            // field_recog_status_name for update.
            FieldRecogStatusName = s;
        }

        public string GetNameColumnName()
        {
            return "field_recog_status_name";
        }

        public string GetKeyColumnName()
        {
            return "field_recog_status_key";
        }

        public string GetTableName()
        {
            return "field_recog_status_dim";
        }

        /// <summary>
        /// field_recog_status_key is not in the column list, so this insert does not supply the
        /// key. paramList must follow GetInsertParameters' order of six values, because the column
        /// list is fixed.
        /// </summary>
        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            return "insert into field_recog_status_dim (field_recog_status_name, valid_corr_num, valid_incorr_num, invalid_corr_num, invalid_incorr_num, etl_job_key) values (" + provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        /// <summary>
        /// Every column except the key is included whatever its flag, so unset counters go in as 0
        /// and an unset job key as -1.
        /// </summary>
        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            List<IDataParameter> rv = new List<IDataParameter>
            { 
               provider.CreateParameter("field_recog_status_name", FieldRecogStatusName)	,
				provider.CreateParameter("valid_corr_num", ValidCorrNum)	,
				provider.CreateParameter("valid_incorr_num", ValidIncorrNum)	,
				provider.CreateParameter("invalid_corr_num", InvalidCorrNum)	,
				provider.CreateParameter("invalid_incorr_num", InvalidIncorrNum)	,
				provider.CreateParameter("etl_job_key", EtlJobKey)	
			};
            return rv.ToArray();
        }

        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> rv = new List<IDataParameter>();

            if (IsFieldRecogStatusNameSpecified)
            {
                rv.Add(provider.CreateParameter("field_recog_status_name", FieldRecogStatusName));
            }
            if (IsValidCorrNumSpecified)
            {
                rv.Add(provider.CreateParameter("valid_corr_num", ValidCorrNum));
            }
            if (IsValidIncorrNumSpecified)
            {
                rv.Add(provider.CreateParameter("valid_incorr_num", ValidIncorrNum));
            }
            if (IsInvalidCorrNumSpecified)
            {
                rv.Add(provider.CreateParameter("invalid_corr_num", InvalidCorrNum));
            }
            if (IsInvalidIncorrNumSpecified)
            {
                rv.Add(provider.CreateParameter("invalid_incorr_num", InvalidIncorrNum));
            }
            if (IsEtlJobKeySpecified)
            {
                rv.Add(provider.CreateParameter("etl_job_key", EtlJobKey));
            }
            // The key is added last and only after SetKeyValue. GetUpdateString moves it to the
            // where clause; without it, the update matches no row.
            if (IsKeySpecified)
            {
                rv.Add(provider.CreateParameter("field_recog_status_key", Key));
            }

            return rv.ToArray();
        }

        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder sb = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            // The default where clause matches no row, so an update missing a
            // field_recog_status_key parameter changes nothing instead of every row.
            string whereClause = string.Format(" where 1 = 2 ");

            foreach (IDataParameter parameter in paramList)
            {
                // Parameter names double as column names. For parameters valid_corr_num and
                // field_recog_status_key, valid_corr_num becomes "valid_corr_num = placeholder,"
                // and the key becomes the where clause; the provider chooses the placeholder text.
                if (parameter.ParameterName != GetKeyColumnName())
                {
                    sb.Append(parameter.ParameterName + " = " + provider.FormatParamPlaceHolder(parameter.ParameterName) + ",");
                }
                else
                {
                    whereClause = string.Format(" where {0} = {1} ", parameter.ParameterName, provider.FormatParamPlaceHolder(parameter.ParameterName));
                }
            }

            // Removes the trailing comma of the last set item before the where clause is appended.
            return sb.ToString().Remove(sb.Length - 1) + whereClause;
        }

        public int GetKey()
        {
            // Resolution order: with SetKeyValue(5), it returns 5. Otherwise, if the registry maps
            // FieldRecogStatusName to, say, 7, it returns 7. With neither, it returns -1.
            if (Key != -1)
            {
                return Key;
            }
            if (DimensionLookupRegistry.FieldRecogStatusDimRegistry.ContainsKey(GetNameColumnValue()))
            {
                return DimensionLookupRegistry.FieldRecogStatusDimRegistry[GetNameColumnValue()];
            }
            return -1;
        }

        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow rv = table.NewRow();
            // Unlike the insert SQL, the new row does carry the key; if SetKeyValue was never
            // called, -1 is written. The row is added to the table before it is returned.
            rv["field_recog_status_key"] = Key;
            rv["field_recog_status_name"] = FieldRecogStatusName;
            rv["valid_corr_num"] = ValidCorrNum;
            rv["valid_incorr_num"] = ValidIncorrNum;
            rv["invalid_corr_num"] = InvalidCorrNum;
            rv["invalid_incorr_num"] = InvalidIncorrNum;
            rv["etl_job_key"] = EtlJobKey;
            table.Rows.Add(rv);
            return rv;
        }

        public void MapUpdateDataRow(DataRow row)
        {
            // Only flagged columns are copied into the existing row, so unassigned columns keep
            // their current values.
            if (IsKeySpecified)
            {
                row["field_recog_status_key"] = Key;
            }
            if (IsFieldRecogStatusNameSpecified)
            {
                row["field_recog_status_name"] = FieldRecogStatusName;
            }
            if (IsValidCorrNumSpecified)
            {
                row["valid_corr_num"] = ValidCorrNum;
            }
            if (IsValidIncorrNumSpecified)
            {
                row["valid_incorr_num"] = ValidIncorrNum;
            }
            if (IsInvalidCorrNumSpecified)
            {
                row["invalid_corr_num"] = InvalidCorrNum;
            }
            if (IsInvalidIncorrNumSpecified)
            {
                row["invalid_incorr_num"] = InvalidIncorrNum;
            }
            if (IsEtlJobKeySpecified)
            {
                row["etl_job_key"] = EtlJobKey;
            }
        }

        public DataTable CreateTableSchema()
        {
            DataTable table = new DataTable(GetTableName());
            return CreateTableSchema(table);
        }

        /// <summary>
        /// Renames the given table and adds all seven columns without clearing existing ones. A
        /// table that already has one of these names makes Columns.Add throw.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = GetTableName();
            rv.Columns.Add("field_recog_status_key", typeof(System.Int32));
            rv.Columns.Add("field_recog_status_name", typeof(System.String));
            rv.Columns.Add("valid_corr_num", typeof(System.Int32));
            rv.Columns.Add("valid_incorr_num", typeof(System.Int32));
            rv.Columns.Add("invalid_corr_num", typeof(System.Int32));
            rv.Columns.Add("invalid_incorr_num", typeof(System.Int32));
            rv.Columns.Add("etl_job_key", typeof(System.Int32));
			return rv;
        }

        /// <summary>
        /// Same seven columns with DBNull disallowed, so a row must have every value, key included,
        /// before it can be added.
        /// </summary>
        public DataTable CreateTableSchemaWithConstraints()
        {
            DataTable table = new DataTable(GetTableName());
            DataColumn field_recog_status_key = table.Columns.Add("field_recog_status_key", typeof(System.Int32));
			field_recog_status_key.AllowDBNull = false;
			DataColumn field_recog_status_name = table.Columns.Add("field_recog_status_name", typeof(System.String));
			field_recog_status_name.AllowDBNull = false;
			DataColumn valid_corr_num = table.Columns.Add("valid_corr_num", typeof(System.Int32));
			valid_corr_num.AllowDBNull = false;
			DataColumn valid_incorr_num = table.Columns.Add("valid_incorr_num", typeof(System.Int32));
			valid_incorr_num.AllowDBNull = false;
			DataColumn invalid_corr_num = table.Columns.Add("invalid_corr_num", typeof(System.Int32));
			invalid_corr_num.AllowDBNull = false;
			DataColumn invalid_incorr_num = table.Columns.Add("invalid_incorr_num", typeof(System.Int32));
			invalid_incorr_num.AllowDBNull = false;
			DataColumn etl_job_key = table.Columns.Add("etl_job_key", typeof(System.Int32));
			etl_job_key.AllowDBNull = false;
			return table;
        }

        /// <summary>
        /// Returns the shared name-to-key dictionary that GetKey uses when no key has been set.
        /// </summary>
        public IDictionary<string, int> GetRegistry(){return DimensionLookupRegistry.FieldRecogStatusDimRegistry;}
        #endregion
    }
}
