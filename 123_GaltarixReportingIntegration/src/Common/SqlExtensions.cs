using System.Collections.Generic;
using System.Data;
using System.Linq;
using Microsoft.Data.SqlClient;
using Microsoft.Data.SqlClient.Server;

namespace Galtarix.Reporting.Common.Utils
{
    /// <summary>
    /// Helpers for the SQL Server staging connections of the reporting client and receiver.
    /// </summary>
    public static class SqlExtensions
    {
        /// <summary>
        /// The staging connection strings name no Encrypt setting and were made for a client that
        /// did not encrypt by default; they keep that behaviour here. An explicit setting is kept.
        /// </summary>
        public static string PatchConnectionString(this string connectionString)
        {
            var builder = new SqlConnectionStringBuilder(connectionString);
            if (!builder.ShouldSerialize("Encrypt"))
            {
                builder.Encrypt = false;
            }
            return builder.ConnectionString;
        }

        /// <summary>
        /// One record per value in a single nvarchar(max) column, as a table-valued parameter takes
        /// them.
        /// </summary>
        public static IEnumerable<SqlDataRecord> AsSqlDataRecords(this IEnumerable<string> values, string columnName)
        {
            var metaData = new SqlMetaData(columnName, SqlDbType.NVarChar, SqlMetaData.Max);
            return values.Select(value =>
            {
                var record = new SqlDataRecord(metaData);
                record.SetString(0, value);
                return record;
            }).ToList();
        }
    }
}
