// Stand-in for ADODB.Connection (the ADO COM library's interop, which no registry serves): a connection that hands on to
// System.Data.Odbc. The ADO connection string's provider part is dropped and its OLE DB keys are given their ODBC names
// (Data Source as DSN, User ID as UID, Password as PWD). Execute runs a command and hands back its rows as a Recordset.
// ADO's MSDASQL provider hands statements to the ODBC driver unchanged; where the data source is no SQL Server, the
// SQL Server forms that callers write (SELECT TOP n, [name], N'text') are given in the standard form the driver takes.
using System;
using System.Data;
using System.Data.Odbc;
using System.Linq;
using System.Text.RegularExpressions;

namespace ADODB
{
    public class Connection
    {
        private OdbcConnection connection;

        public string ConnectionString { get; set; } = string.Empty;

        /// <summary>1 (adStateOpen) while open, else 0 (adStateClosed).</summary>
        public int State
        {
            get { return connection != null && connection.State == ConnectionState.Open ? 1 : 0; }
        }

        public void Open()
        {
            Close();
            var odbc = new OdbcConnection(OdbcConnectionString(ConnectionString));
            odbc.Open();
            connection = odbc;
        }

        public void Close()
        {
            if (connection != null)
            {
                connection.Dispose();
                connection = null;
            }
        }

        public Recordset Execute(string CommandText)
        {
            object recordsAffected;
            return Execute(CommandText, out recordsAffected, -1);
        }

        public Recordset Execute(string CommandText, out object RecordsAffected, int Options = -1)
        {
            if (connection == null)
            {
                throw new InvalidOperationException("The connection is closed.");
            }

            using (var command = new OdbcCommand(ForDriver(CommandText), connection))
            using (var reader = command.ExecuteReader())
            {
                bool givesRows = reader.FieldCount > 0;
                RecordsAffected = reader.RecordsAffected;
                var rows = new DataTable();
                rows.Load(reader);
                return new Recordset(rows, givesRows);
            }
        }

        private static string OdbcConnectionString(string ado)
        {
            var parts = ado.Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries)
                .Select(part => part.Trim())
                .Where(part => !part.StartsWith("provider", StringComparison.OrdinalIgnoreCase))
                .Select(part =>
                {
                    int equals = part.IndexOf('=');
                    string key = equals < 0 ? part : part.Substring(0, equals).Trim();
                    string value = equals < 0 ? string.Empty : part.Substring(equals + 1);
                    switch (key.ToLowerInvariant())
                    {
                        case "data source": return "DSN=" + value;
                        case "user id": return "UID=" + value;
                        case "password": return "PWD=" + value;
                        default: return part;
                    }
                });
            return string.Join(";", parts);
        }

        /// <summary>The statement in the form the data source's driver takes.</summary>
        private string ForDriver(string sql)
        {
            if (connection.Driver.IndexOf("sql", StringComparison.OrdinalIgnoreCase) >= 0
                && connection.Driver.IndexOf("psql", StringComparison.OrdinalIgnoreCase) < 0)
            {
                return sql;
            }

            sql = Regex.Replace(sql, @"\[([^\]]*)\]", "\"$1\"");
            sql = Regex.Replace(sql, @"(?<=[\s(=])N'", "'");
            Match top = Regex.Match(sql, @"^\s*SELECT\s+TOP\s+(\d+)\s+", RegexOptions.IgnoreCase);
            if (top.Success)
            {
                sql = "SELECT " + sql.Substring(top.Length).TrimEnd() + " LIMIT " + top.Groups[1].Value;
            }

            return sql;
        }
    }
}
