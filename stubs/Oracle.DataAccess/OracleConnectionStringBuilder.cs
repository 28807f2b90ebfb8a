// Stand-in for Oracle.DataAccess.Client.OracleConnectionStringBuilder: the framework's keyword=value
// builder with the Oracle keywords that callers read and write as properties.
using System;
using System.Data.Common;

namespace Oracle.DataAccess.Client
{
    public class OracleConnectionStringBuilder : DbConnectionStringBuilder
    {
        public OracleConnectionStringBuilder()
        {
        }

        public OracleConnectionStringBuilder(string connectionString)
        {
            ConnectionString = connectionString;
        }

        public string DataSource
        {
            get { return Get("Data Source"); }
            set { this["Data Source"] = value; }
        }

        public string UserID
        {
            get { return Get("User Id"); }
            set { this["User Id"] = value; }
        }

        public string Password
        {
            get { return Get("Password"); }
            set { this["Password"] = value; }
        }

        /// <summary>Seconds to wait for a connection; 15 when the string names none.</summary>
        public int ConnectionTimeout
        {
            get { return ContainsKey("Connection Timeout") ? Convert.ToInt32(this["Connection Timeout"]) : 15; }
            set { this["Connection Timeout"] = value; }
        }

        public bool PersistSecurityInfo
        {
            get { return ContainsKey("Persist Security Info") && Convert.ToBoolean(this["Persist Security Info"]); }
            set { this["Persist Security Info"] = value; }
        }

        private string Get(string keyword)
        {
            object value;
            return TryGetValue(keyword, out value) ? Convert.ToString(value) : string.Empty;
        }
    }
}
