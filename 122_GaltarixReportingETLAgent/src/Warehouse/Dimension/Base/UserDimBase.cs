/*
 * Represents one user_dim row: logon name, optional full name, last-change time, job key and
 * surrogate key. The type turns the row into insert or update SQL with parameters, DataRow values
 * and DataTable schemas. Each property setter raises an Is...Specified flag, and update parameters
 * and MapUpdateDataRow include only flagged fields. The logon name is the name column, so it is
 * what GetKey looks up in DimensionLookupRegistry.UserDimRegistry when no key has been set.
 * dt_last_change is the value the subclass compares when deciding whether a row is newer.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base
{
    #pragma warning disable 1591
    internal abstract class UserDimBase : IDimension
    {
        string _userLogonName;
        string _userFullname;
        DateTime _dtLastChange;
        int _etlJobKey;

        #region CONST
        public UserDimBase()
        {
            // Init "unknown" fields
            this.Key = -1;
            this.IsKeySpecified = false;

            this.UserLogonName = "Not set";
            // Each setter call above and below raises its flag, so every flag is reset right after
            // its default is assigned. The defaults therefore count as unspecified.
            this.IsUserLogonNameSpecified = false;

            // Full name defaults to null. It is the only column the constrained schema allows to
            // be DBNull.
            this.UserFullname = null;
            this.IsUserFullnameSpecified = false;

            // The date used when none is assigned. Inserts and MapNewDataRow write it as is.
            this.DtLastChange = new DateTime(1753, 1, 1);
            this.IsDtLastChangeSpecified = false;

            this.EtlJobKey = -1;
            this.IsEtlJobKeySpecified = false;
        }
        #endregion

        #region PROPERTY

        /// <summary>
        /// Private and written only through SetKeyValue. -1 marks a key that is not yet known.
        /// </summary>
        private Int32 Key { get; set; }
        public Boolean IsKeySpecified { get; set; }

        public Boolean IsUserLogonNameSpecified { get; set; }
        public String UserLogonName
        {
            get { return _userLogonName; }
            set
            {
                _userLogonName = value;
                IsUserLogonNameSpecified = true;
            }
        }

        public Boolean IsUserFullnameSpecified { get; set; }
        public String UserFullname
        {
            get { return _userFullname; }
            set
            {
                _userFullname = value;
                IsUserFullnameSpecified = true;
            }
        }

        public Boolean IsDtLastChangeSpecified { get; set; }
        public DateTime DtLastChange
        {
            get { return _dtLastChange; }
            set
            {
                _dtLastChange = value;
                IsDtLastChangeSpecified = true;
            }
        }

        public Boolean IsEtlJobKeySpecified { get; set; }
        public Int32 EtlJobKey
        {
            get { return _etlJobKey; }
            set
            {
                _etlJobKey = value;
                IsEtlJobKeySpecified = true;
            }
        }
        #endregion

        #region INTERFACE IMPLEMENTATION

        public void SetKeyValue(Int32 key)
        {
            Key = key;
            IsKeySpecified = true;
        }

        public string GetNameColumnValue()
        {
            return UserLogonName;
        }

        public void SetNameColumnValue(string s)
        {
            UserLogonName = s;
        }

        public string GetNameColumnName()
        {
            return "user_logon_name";
        }

        public string GetKeyColumnName()
        {
            return "user_key";
        }

        public string GetTableName()
        {
            return "user_dim";
        }

        public string GetInsertString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            // Four columns without user_key. The parameter list must supply user_logon_name,
            // user_fullname, dt_last_change and etl_job_key in that order, as GetInsertParameters
            // does.
            return "insert into user_dim (user_logon_name, user_fullname, dt_last_change, etl_job_key) values (" +
                provider.GetInsertParameterVarsString(paramList) + ") ";
        }

        public IDataParameter[] GetInsertParameters(IDBMSProvider provider)
        {
            List<IDataParameter> paramList = new List<IDataParameter>();

            paramList.Add(provider.CreateParameter("user_logon_name", this.UserLogonName));
            paramList.Add(provider.CreateParameter("user_fullname", this.UserFullname));
            paramList.Add(provider.CreateParameter("dt_last_change", this.DtLastChange));
            paramList.Add(provider.CreateParameter("etl_job_key", this.EtlJobKey));

            return paramList.ToArray();
        }

        public IDataParameter[] GetUpdateParameters(IDBMSProvider provider)
        {
            List<IDataParameter> paramList = new List<IDataParameter>();

            // Only fields that were set are sent. user_key comes last and is turned into the where
            // clause instead of an assignment.
            if (IsUserLogonNameSpecified)
                paramList.Add(provider.CreateParameter("user_logon_name", this.UserLogonName));
            if (IsUserFullnameSpecified)
                paramList.Add(provider.CreateParameter("user_fullname", this.UserFullname));
            if (IsDtLastChangeSpecified)
                paramList.Add(provider.CreateParameter("dt_last_change", this.DtLastChange));
            if (IsEtlJobKeySpecified)
                paramList.Add(provider.CreateParameter("etl_job_key", this.EtlJobKey));
            if (IsKeySpecified)
                paramList.Add(provider.CreateParameter("user_key", this.Key));

            return paramList.ToArray();
        }

        public string GetUpdateString(IDBMSProvider provider, IDataParameter[] paramList)
        {
            StringBuilder c = new StringBuilder(string.Format("update {0} set ", GetTableName()));
            // A where clause that is never true, so an update with no user_key parameter touches
            // no row.
            string where = string.Format(" where 1 = 2 ");

            foreach (IDataParameter item in paramList)
            {
                if (item.ParameterName != GetKeyColumnName())
                    c.Append(item.ParameterName + " = " + provider.FormatParamPlaceHolder(item.ParameterName) + ",");
                else
                    where = string.Format(" where {0} = {1} ", item.ParameterName, provider.FormatParamPlaceHolder(item.ParameterName));
            }

            // Drops the final comma. With user_fullname, dt_last_change and user_key, the result
            // is "update user_dim set user_fullname = placeholder,dt_last_change = placeholder"
            // followed by " where user_key = placeholder ".
            return c.ToString().Remove(c.Length - 1) + where;
        }

        public Int32 GetKey()
        {
            // A set key is returned first. Otherwise the logon name is looked up in the shared
            // registry, and -1 means the user is unknown there too.
            if (Key != -1)
                return Key;

            if (DimensionLookupRegistry.UserDimRegistry.ContainsKey(GetNameColumnValue()))
                return DimensionLookupRegistry.UserDimRegistry[GetNameColumnValue()];
            else
                return -1;
        }

        public DataRow MapNewDataRow(DataTable table)
        {
            DataRow newRow = table.NewRow();
            // All five values are written, including -1, "Not set", null or the default date when
            // unassigned. The row is added to the table before it is returned.
            newRow["user_key"] = this.Key;
            newRow["user_logon_name"] = this.UserLogonName;
            newRow["user_fullname"] = this.UserFullname;
            newRow["dt_last_change"] = this.DtLastChange;
            newRow["etl_job_key"] = this.EtlJobKey;
            table.Rows.Add(newRow);
            return newRow;
        }

        public void MapUpdateDataRow(DataRow row)
        {
            // Unlike MapNewDataRow, this leaves any unassigned column of the existing row
            // untouched.
            if (IsKeySpecified)
                row["user_key"] = this.Key;
            if (IsUserLogonNameSpecified)
                row["user_logon_name"] = this.UserLogonName;
            if (IsUserFullnameSpecified)
                row["user_fullname"] = this.UserFullname;
            if (IsDtLastChangeSpecified)
                row["dt_last_change"] = this.DtLastChange;
            if (IsEtlJobKeySpecified)
                row["etl_job_key"] = this.EtlJobKey;
        }

        public DataTable CreateTableSchema()
        {
            DataTable table = new DataTable(this.GetTableName());
            return this.CreateTableSchema(table);
        }

        /// <summary>
        /// Renames the given table to user_dim and adds the five columns. A table that already has
        /// any of them makes DataTable throw.
        /// </summary>
        public DataTable CreateTableSchema(DataTable rv)
        {
            rv.TableName = this.GetTableName();
            rv.Columns.Add("user_key", typeof(Int32));

            rv.Columns.Add("user_logon_name", typeof(String));
            rv.Columns.Add("user_fullname", typeof(String));
            rv.Columns.Add("dt_last_change", typeof(DateTime));
            rv.Columns.Add("etl_job_key", typeof(Int32));

            return rv;
        }

        public System.Data.DataTable CreateTableSchemaWithConstraints()
        {
            System.Data.DataTable t = new DataTable(this.GetTableName());

            System.Data.DataColumn c = t.Columns.Add("user_key", typeof(System.Int32));
            c.AllowDBNull = false;

            c = t.Columns.Add("user_logon_name", typeof(System.String));
            c.AllowDBNull = false;

            c = t.Columns.Add("user_fullname", typeof(System.String));
            c.AllowDBNull = true;

            c = t.Columns.Add("dt_last_change", typeof(System.DateTime));
            c.AllowDBNull = false;

            c = t.Columns.Add("etl_job_key", typeof(System.Int32));
            c.AllowDBNull = false;

            return t;
        }
        public IDictionary<String, Int32> GetRegistry()
        {
            return DimensionLookupRegistry.UserDimRegistry;
        }
        #endregion
    }
    #pragma warning restore 1591
}
