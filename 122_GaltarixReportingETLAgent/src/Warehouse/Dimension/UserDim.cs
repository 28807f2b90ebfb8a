/*
 * Adds SCD handling to user rows. LoadSCDRegistry reads every user_dim row except key -1 into a
 * static map keyed by logon name. UpdateSCD writes each mapped entry back with an update that
 * applies only when the entry's dt_last_change is later than the stored one. LoadMe fills this
 * instance from the row with a given logon name. The map is static and shared by all instances, so
 * LoadSCDRegistry must run before UpdateSCD or GetSCDRegistry.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Data;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Util;
using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
    #pragma warning disable 1591
    internal class UserDim : UserDimBase, ISCDim
    {
        DBDataUtil _dbUtil = new DBDataUtil();
        ILogger _logger = LogRegistry.GetLoggerInstance();
        /// <summary>
        /// Shared by every UserDim. It stays null until LoadSCDRegistry first runs, and each later
        /// load replaces it.
        /// </summary>
        static IDictionary<String, ISCDim> _registry;

        public IDictionary<string, ISCDim> GetSCDRegistry()
        {
            return _registry;
        }

        #region INTERFACE IMPLEMENTATION

        public void LoadSCDRegistry(IDBMSProvider provider)
        {
            _logger.LogInfo(this.GetType(), "Loading SCD {0} ", this.GetType().Name);

            _registry = new Dictionary<string, ISCDim>();

            StringBuilder c = new StringBuilder();

            c.Append("select ");
            c.Append("user_key, user_logon_name, user_fullname, dt_last_change, etl_job_key ");
            // The -1 key row is left out, so it never enters the map or gets updated.
            c.Append("from user_dim where user_key != -1 ");

            IDataReader reader = provider.Select(c.ToString());

            Int32 count = 0;

            try
            {
            while (reader.Read())
            {
                UserDim d = new UserDim();

                d.SetKeyValue(_dbUtil.GetKeyOrDef(reader["user_key"]));
                d.UserLogonName = _dbUtil.GetStringOrDef(reader["user_logon_name"]);
                d.UserFullname = _dbUtil.GetStringOrDef(reader["user_fullname"]);
                d.DtLastChange = _dbUtil.GetDateOrDef(reader["dt_last_change"]);
                d.EtlJobKey = _dbUtil.GetIntOrDef(reader["etl_job_key"]);

                // Dictionary.Add throws on a repeated key, so two rows with the same logon name
                // abort the load. The finally block still closes the reader.
                _registry.Add(d.UserLogonName, d);
                count++;
            }
            }
            finally
            {
                reader.Close();
            }

            _logger.LogInfo(this.GetType(), "Load OK {0} ", count.ToString());
        }

        public void UpdateSCD(IDBMSProvider provider)
        {
            _logger.LogInfo(this.GetType(), "Updating SCD {0} ", this.GetType().Name);
            Int32 count = 0;
            ISCDim value;
            IDimension dimValue;
            IDataParameter[] paramList;
            StringBuilder c;

            // Each loaded entry has its key set, so every update targets a single user_key.
            foreach (KeyValuePair<string, ISCDim> item in _registry)
            {
                value = item.Value;
                dimValue = value as IDimension;
                paramList = dimValue.GetUpdateParameters(provider);
                c = new System.Text.StringBuilder(dimValue.GetUpdateString(provider, paramList));
                // Appends a guard so the row changes only if the parameter date is later than the
                // stored date. An entry no newer than the database row leaves it as it is and adds
                // 0 to count.
                c.Append(" and ");
                c.Append(provider.FormatParamPlaceHolder("dt_last_change"));
                c.Append(" > dt_last_change ");

                count += provider.ExecuteNonQuery(c.ToString(), paramList);
            }

            _logger.LogInfo(this.GetType(), "Updating OK {0} ", count.ToString());
        }

        public void LoadMe(IDBMSProvider provider, string key)
        {
            StringBuilder c = new StringBuilder();

            c.Append("select ");
            c.Append("user_key, user_logon_name, user_fullname, dt_last_change, etl_job_key ");
            c.Append("from user_dim where user_logon_name = '{0}' ");

            // A null key becomes empty, and single quotes are doubled, so a'b is sent as 'a''b'.
            IDataReader reader = provider.Select(string.Format(c.ToString(), (key ?? string.Empty).Replace("'", "''")));

            // Only the first matching row is read. With no match, this instance keeps its current
            // values.
            if (reader.Read())
            {
                this.SetKeyValue(_dbUtil.GetKeyOrDef(reader["user_key"]));
                this.UserLogonName = _dbUtil.GetStringOrDef(reader["user_logon_name"]);
                this.UserFullname = _dbUtil.GetStringOrDef(reader["user_fullname"]);
                this.DtLastChange = _dbUtil.GetDateOrDef(reader["dt_last_change"]);
                this.EtlJobKey = _dbUtil.GetIntOrDef(reader["etl_job_key"]);
            }

            reader.Close();
            reader.Dispose();
        }

        public bool IsNewerThan(ISCDim scDim)
        {
            // Strictly later only. Equal dates return false.
            if (DtLastChange > scDim.GetLastChangeDt())
                return true;
            else
                return false;
        }

        public DateTime GetLastChangeDt()
        {
            return DtLastChange;
        }
        #endregion
    }
    #pragma warning restore 1591
}
