/*
 * Talks to Oracle through Oracle.DataAccess. Every public call builds its connection string from
 * the server name, user and encrypted password, opens a connection of its own and closes it in
 * finally. Table, view and procedure names come from the user's own catalog views such as
 * USER_OBJECTS. GetPreview, CreateFileDump and DatabaseHasChanged go through CreateCommand, which
 * first looks up the object type on a second connection. It then builds either a quoted SELECT or
 * a stored-procedure call with an output parameter. Errors are routed through
 * ThrowOracleException, which maps ORA codes in the message to localized texts, except for
 * ORA-01003, where it returns and the caller's result so far comes back.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using Oracle.DataAccess.Client;
using Microsoft.Win32;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.Shared;
using System.IO;
using Microsoft.SqlServer.Management.Smo.Wmi;
using System.ServiceProcess;

namespace Galtarix.QUANODOR.Server.RelationalDB
{
    internal class RelationalCommunicationOracle : IRelationalDatabase
    {
        #region "Network search and connect functions"

        /// <summary>
        /// Never returns: network search is rejected with the localized NetworkSearchNotPossible
        /// text wrapped in QUANODORInternalPurposeException.
        /// </summary>
        public List<string> SearchServerInNetwork(eRelationalServerType Type)
        {
            Exception ex = new NotSupportedException(RelationalDatabaseMessages_lng.NetworkSearchNotPossible);
            throw new QUANODORInternalPurposeException(ex.Message, ex);
        }

        /// <summary>
        /// Returns the name V$DATABASE reports for the database the connection reaches, read from
        /// the first column of each row. Any error goes to ThrowOracleException, and for ORA-01003
        /// the list comes back as far as it was filled.
        /// </summary>
        public List<string> GetDatabases(RelationalConnectionObject connectionObject)
        {
            List<string> returnValue = new List<string>();
            string connectionString = BuildConnectionString(connectionObject.Servername, connectionObject.Database, connectionObject.Username, connectionObject.Password);

            OracleConnection connect = new OracleConnection(connectionString);
            OracleDataReader dr = null;
            try
            {
                connect.Open();

                OracleCommand cmd = new OracleCommand();
                cmd.Connection = connect;
                cmd.CommandText = "SELECT NAME FROM V$DATABASE";

                dr = cmd.ExecuteReader();
                while (dr.Read())
                {
                    returnValue.Add(dr.GetString(0));
                }
            }
            catch (Exception ex)
            {
                ThrowOracleException(connectionObject, ex, false);
            }
            finally
            {
                // Close failures are swallowed, so they cannot replace an exception already thrown
                // from the try block.
                try
                {
                    connect.Close();
                    if (dr != null)
                        dr.Close();
                }
                catch
                {
                }
            }
            return returnValue;
        }

        /// <summary>
        /// Get tables and views from database
        /// </summary>
        public List<string> GetTablesAndViewsAndStoredProcedure(RelationalConnectionObject connectionObject)
        {
            List<string> returnValue = new List<string>();

            string connectionString = BuildConnectionString(connectionObject.Servername, connectionObject.Database, connectionObject.Username, connectionObject.Password);

            OracleConnection connect = new OracleConnection(connectionString);
            try
            {
                connect.Open();

                DataTable currentTables = new DataTable();
                // The type filter applies to both the table and the view branch. Tables sort before
                // views because of ORDER BY OBJECT_TYPE.
                string sql = "SELECT * FROM USER_OBJECTS WHERE (OBJECT_NAME IN (SELECT t.TABLE_NAME FROM USER_TABLES t) OR OBJECT_NAME IN (SELECT v.VIEW_NAME FROM USER_VIEWS v)) AND OBJECT_TYPE IN ('TABLE','VIEW') ORDER BY OBJECT_TYPE, OBJECT_NAME";
                OracleCommand cmd = new OracleCommand();
                cmd.Connection = connect;
                cmd.CommandText = sql;

                using (OracleDataAdapter da = new OracleDataAdapter(cmd))
                {
                    da.Fill(currentTables);

                    if (currentTables.Rows.Count > 0)

                    {
                        DataRow[] drs = null;
                        drs = new DataRow[currentTables.Rows.Count];
                        // Rows are copied into an array before reading, and the names keep the
                        // query's order.
                        currentTables.Rows.CopyTo(drs, 0);
                        foreach (DataRow dr in drs)
                        {
                            returnValue.Add(dr["OBJECT_NAME"].ToString());
                        }
                    }
                }


                // Procedure names are appended after all tables and views over the same open
                // connection. The list therefore runs tables, views, procedures, each group sorted
                // by name.
                GetStoredProceduresAndAddToList(ref returnValue, ref connect);
            }
            catch (Exception ex)
            {
                ThrowOracleException(connectionObject, ex, false);
            }
            finally
            {
                try
                {
                    connect.Close();
                }
                catch
                {
                }
            }
            return returnValue;

        }

        /// <summary>
        /// Lists only procedure names, sorted, using one connection that is closed in finally.
        /// </summary>
        public List<string> GetOnlyStoredProcedure(RelationalConnectionObject connectionObject)
        {
            List<string> returnValue = new List<string>();

            string connectionString = BuildConnectionString(connectionObject.Servername, connectionObject.Database, connectionObject.Username, connectionObject.Password);

            OracleConnection connect = new OracleConnection(connectionString);
            try
            {
                connect.Open();

                GetStoredProceduresAndAddToList(ref returnValue, ref connect);
            }
            catch (Exception ex)
            {
                ThrowOracleException(connectionObject, ex, false);
            }
            finally
            {
                connect.Close();
            }
            return returnValue;
        }

        /// <summary>
        /// Returns the column names as the first list, then up to LinesAsPreview rows as text. With
        /// LinesAsPreview = 10 and 25 rows, k runs 0 to 9 and 11 lists come back. A result with no
        /// columns yields an empty list with no header.
        /// </summary>
        public List<List<string>> GetPreview(RelationalConnectionObject connectionObject)
        {
            List<List<string>> ret = new List<List<string>>();

            string connectionString = BuildConnectionString(connectionObject.Servername, connectionObject.Database, connectionObject.Username, connectionObject.Password);
            OracleConnection connect = new OracleConnection(connectionString);

            try
            {
                connect.Open();

                DataTable dataTable = new DataTable();
                // For a table or view, the command itself limits rows with rownum <=
                // LinesAsPreview. For a procedure, every row is fetched and the Math.Min below
                // does the cutting.
                OracleCommand cmd = CreateCommand(connectionObject, connect, true, false);
                using (OracleDataAdapter da = new OracleDataAdapter(cmd))
                {
                    da.Fill(dataTable);
                    if (dataTable.Columns.Count > 0)
                    {
                        List<string> headerList = new List<string>();
                        List<string> row = null;
                        DataColumn dc = null;
                        for (int idata = 0; idata < dataTable.Columns.Count; idata++)
                        {
                            dc = dataTable.Columns[idata];
                            headerList.Add(dc.ColumnName);
                        }

                        ret.Add(headerList);

                        for (int k = 0, tmax = Math.Min(connectionObject.LinesAsPreview, dataTable.Rows.Count); k < tmax; k++)
                        {
                            DataRow currentRecord = dataTable.Rows[k];
                            row = new List<string>();

                            for (int j = 0; j < currentRecord.ItemArray.Count(); j++)
                            {
                                // Cells are read by position from ItemArray, which follows the
                                // header's column order, and DBNull prints as an empty string.
                                string valueToInsert = currentRecord.ItemArray[j].ToString();
                                if (string.IsNullOrEmpty(valueToInsert))
                                {
                                    valueToInsert = string.Empty;
                                }
                                row.Add(valueToInsert);
                            }
                            ret.Add(row);
                            row = null;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ThrowOracleException(connectionObject, ex, false);
            }
            finally
            {
                connect.Close();
            }
            return ret;
        }

        /// <summary>
        /// Writes the whole result as UTF-8 tab-separated text: a header of column names, then one
        /// line per row. The output file is created and truncated before the connection opens, so a
        /// failed connect still leaves the file behind with no rows. The stream and the connection
        /// are both closed in finally, including on cancel, which returns false.
        /// </summary>
        public bool CreateFileDump(RelationalConnectionObject connectionObject, string targetPath, out Int64 importCounter, ref bool cancelImport)
        {
            // prepare dump and create Output File Stream
            if (!Directory.Exists(Path.GetDirectoryName(targetPath)))
            {
                // Missing parent directories are created so the StreamWriter below can open the
                // file.
                Directory.CreateDirectory(Path.GetDirectoryName(targetPath));
            }

            importCounter = 0;
            // Encoding.UTF8 writes a byte order mark at the start of the file.
            StreamWriter ConnectorOutputStream = new StreamWriter(targetPath, false, System.Text.UTF8Encoding.UTF8);

            string connectionString = BuildConnectionString(connectionObject.Servername, connectionObject.Database, connectionObject.Username, connectionObject.Password);

            OracleConnection connect = new OracleConnection(connectionString);
            try
            {
                connect.Open();

                OracleCommand cmd = CreateCommand(connectionObject, connect, false, false);

                DataTable currentRecords = new DataTable();

                using (OracleDataAdapter da = new OracleDataAdapter(cmd))
                {
                    da.Fill(currentRecords);
                    if (currentRecords.Columns.Count > 0)
                    {
                        StringBuilder sb = new StringBuilder();
                        List<string> columns = new List<string>();
                        DataColumn dc = null;

                        for (int idata = 0; idata < currentRecords.Columns.Count; idata++)
                        {
                            dc = currentRecords.Columns[idata];
                            columns.Add(dc.ColumnName);
                        }

                        foreach (string column in columns)
                        {
                            sb.Append(column);
                            sb.Append("\t");
                        }

                        string header = sb.ToString().TrimEnd("\t".ToCharArray());

                        ConnectorOutputStream.WriteLine(header);

                        for (int i = 0; i < currentRecords.Rows.Count; i++)
                        {
                            // Checked before each row, so a cancel leaves every row written so far
                            // in the file.
                            if (cancelImport)
                            {
                                return false;
                            }
                            var row = currentRecords.Rows[i];
                            sb.Length = 0;
                            for (int j = 0; j < row.ItemArray.Length; j++)
                            {
                                // An empty or DBNull cell adds nothing but its tab. For example,
                                // values a, DBNull and c give the line a\t\tc.
                                string valueToInsert = currentRecords.Rows[i][j].ToString();
                                if (!string.IsNullOrEmpty(valueToInsert))
                                {
                                    // Tabs and line breaks inside values become spaces so the
                                    // column alignment holds and the row stays on one line.
                                    sb.Append(RelationalCommunicationOdbc.ValueOnOneLine(valueToInsert));
                                }
                                sb.Append("\t");
                            }
                            // Columns.Count > 0 means at least one tab was appended, so removing
                            // the last character always drops the trailing separator.
                            sb.Remove(sb.Length - 1, 1);
                            ConnectorOutputStream.WriteLine(sb.ToString());
                            importCounter++;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // An ORA-01003 is not rethrown here, so the method then returns true.
                ThrowOracleException(connectionObject, ex, false);
            }
            finally
            {
                ConnectorOutputStream.Close();
                connect.Close();
            }

            return true;
        }

        public bool DatabaseHasChanged(RelationalConnectionObject connectionObject, DateTime lastChanges)
        {
            bool ret = false;

            // With a procedure configured, that procedure runs and its DATE output decides. The
            // result is true only when the date is strictly later than lastChanges, so equal ticks
            // give false.
            if (!string.IsNullOrEmpty(connectionObject.StoredProcedureForAutomaticImport))
            {
                string connectionString = BuildConnectionString(connectionObject.Servername, connectionObject.Database, connectionObject.Username, connectionObject.Password);

                OracleConnection connect = new OracleConnection(connectionString);

                try
                {
                    // we have the stored procedure, so we open the connection
                    // and pass the connection and the command object to the stored procedure
                    connect.Open();

                    // The object-type lookup in CreateCommand uses the automatic-import procedure
                    // name here, not ViewOrTable.
                    OracleCommand cmd = CreateCommand(connectionObject, connect, true, true);

                    cmd.ExecuteNonQuery();
                    // The output value becomes text and is parsed back with DateTime.TryParse
                    // under the current culture. A value that does not parse is thrown and then
                    // mapped by ThrowOracleException.
                    string result = ((OracleParameter)cmd.Parameters["DATE"]).Value.ToString();

                    DateTime resultDate;
                    if (!DateTime.TryParse(result, out resultDate))
                    {
                        throw new Exception("cannot parse the date " + result + ". we expect the format DD-MON-YYYY HH24:MI:SS");
                    }

                    // we want to know wether the last change is later than the set value
                    if (resultDate.Ticks > lastChanges.Ticks)
                    {
                        ret = true;
                    }
                }
                catch (Exception ex)
                {
                    // Passing true selects the update variant of the ORA-06550 message.
                    ThrowOracleException(connectionObject, ex, true);
                }
                finally
                {
                    connect.Close();
                }
            }
            else
            {
                // we have no stored procedure for automatic import
                // so it's always time to import all the data, because
                // we don't know what has happened in our database
                return true;
            }
            return ret;
        }
        #endregion

        #region "Supportive Methods"

        /// <summary>
        /// Decides whether ViewOrTable, or the automatic-import procedure when useAutomaticUpdateSP
        /// is set, is queried as text or called as a procedure. It reads the object's object_type
        /// from user_objects over a second connection of its own. The name is upper-cased before
        /// binding, matching how Oracle stores unquoted names. A name found nowhere in
        /// user_objects, such as one with a schema prefix, leaves the default Text.
        /// </summary>
        private CommandType CheckConnectionTypeForTableViewOrStoredProcedure(RelationalConnectionObject connOb, bool useAutomaticUpdateSP)
        {
            CommandType ret = CommandType.Text;
            string connectionString = BuildConnectionString(connOb.Servername, connOb.Database, connOb.Username, connOb.Password);

            OracleConnection connect = new OracleConnection(connectionString);
            try
            {
                connect.Open();

                DataTable currentTable = new DataTable();
                string sql = "select object_type from user_objects where object_name = :objectName";
                string objectName = string.Empty;
                if (!useAutomaticUpdateSP)
                {
                    objectName = connOb.ViewOrTable.ToUpper();
                }
                else
                {
                    // this is our error check, we need to check the type of the stored procedure so equally
                    // handle it as a normal stored procedure
                    objectName = connOb.StoredProcedureForAutomaticImport.ToUpper();
                }

                OracleCommand cmd = new OracleCommand();
                cmd.Connection = connect;
                cmd.CommandText = sql;
                // The name is bound as a parameter, so it never becomes part of the SQL text.
                cmd.Parameters.Add(new OracleParameter("objectName", objectName));

                using (OracleDataAdapter da = new OracleDataAdapter(cmd))
                {
                    da.Fill(currentTable);
                    if (currentTable != null && currentTable.Rows != null && currentTable.Rows.Count > 0 && currentTable.Rows[0].ItemArray != null && currentTable.Rows[0].ItemArray[0] != null)
                    {
                        string type = currentTable.Rows[0].ItemArray[0].ToString();
                        // Trim and ToLower make the switch independent of padding and letter case
                        // in the stored type text.
                        type = type.Trim();//remove only blanks 
                        type = type.ToLower();
                        switch (type)
                        {
                            case "procedure":
                                ret = CommandType.StoredProcedure;
                                break;
                            case "view":
                                ret = CommandType.Text;
                                break;
                            case "table":
                                ret = CommandType.Text;
                                break;
                            // Any other object type, for example function or package, is rejected
                            // with UnknownTableType.
                            default:
                                throw new Exception(string.Format(RelationalDatabaseMessages_lng.UnknownTableType, type));
                        }
                    }
                }
            }
            catch (Exception)
            {
                // Rethrown unchanged. The callers of CreateCommand catch it and map it through
                // ThrowOracleException.
                throw;
            }
            finally
            {
                connect.Close();
            }
            return ret;
        }

        /// <summary>
        /// Builds the command for the object named in connectionObject. A procedure is called by
        /// name with one output parameter. For ViewOrTable, that is a ref cursor named
        /// SYS_REFCURSOR, which the data adapter reads as the result set. For the automatic-import
        /// procedure, it is an output date named DATE. Tables and views become SELECT * FROM the
        /// quoted name.
        /// </summary>
        private OracleCommand CreateCommand(RelationalConnectionObject connectionObject, OracleConnection connection, bool useLinesAsPreview, bool useAutomaticUpdateSP)
        {
            CommandType typeOfConnection = CheckConnectionTypeForTableViewOrStoredProcedure(connectionObject, useAutomaticUpdateSP);
            OracleCommand cmd = new OracleCommand();

            cmd.Connection = connection;
            cmd.CommandType = typeOfConnection;
            switch (typeOfConnection)
            {
                case CommandType.StoredProcedure:
                    {
                        if (!useAutomaticUpdateSP)
                        {
                            cmd.CommandText = connectionObject.ViewOrTable;
                            var cursorParam = cmd.Parameters.Add("SYS_REFCURSOR", OracleDbType.RefCursor);
                            cursorParam.Direction = ParameterDirection.Output;
                        }
                        else
                        {
                            cmd.CommandType = CommandType.StoredProcedure;
                            cmd.CommandText = connectionObject.StoredProcedureForAutomaticImport;
                            var dateParam = cmd.Parameters.Add("DATE", OracleDbType.Date);
                            dateParam.Direction = ParameterDirection.Output;
                        }
                        break;
                    }
                case CommandType.Text:
                    {
                        // we only have the name of the table or view in the ConnectionObject, so put the SQL statement together
                        cmd.CommandText = "SELECT * FROM " + QuoteIdentifier(connectionObject.ViewOrTable);

                        // for preview, just load the x lines first
                        if (useLinesAsPreview)
                        {
                            // rownum <= N returns at most N rows, so LinesAsPreview = 10 gives 10
                            // rows. A value of 0 gives none.
                            cmd.CommandText += " WHERE rownum <= " + connectionObject.LinesAsPreview;
                        }
                        break;
                    }
            }
            return cmd;
        }

        /// <summary>
        /// Quotes each dot-separated part for Oracle. A part already in double quotes keeps its
        /// case, any other part is upper-cased as Oracle does with unquoted names, and inner quotes
        /// are doubled. For example, sales."Q1 Data" becomes "SALES"."Q1 Data" and emp becomes
        /// "EMP". The length check keeps a lone quote character from being stripped to nothing.
        /// </summary>
        private static string QuoteIdentifier(string name)
        {
            string[] parts = name.Split('.');
            for (int i = 0; i < parts.Length; i++)
            {
                string part = parts[i].Trim();
                if (part.Length > 1 && part.StartsWith("\"") && part.EndsWith("\""))
                    part = part.Substring(1, part.Length - 2);
                else
                    part = part.ToUpperInvariant();
                parts[i] = "\"" + part.Replace("\"", "\"\"") + "\"";
            }
            return string.Join(".", parts);
        }

        /// <summary>
        /// Throws for every code except ORA-01003, where it returns and the caller goes on with
        /// what it has. Codes are found by substring and tested in order, so the first match wins.
        /// ORA-01017 and ORA-01005 both give PasswordRequired, and an unknown code keeps the
        /// original message. The original exception is kept as inner exception whenever it throws.
        /// </summary>
        private static void ThrowOracleException(RelationalConnectionObject connectionObject, Exception ex, bool fromAutomaticUpdate)
        {
            string exceptionMessage = string.Empty;

            if (ex.Message.Contains("ORA-06550"))
            {
                if (!fromAutomaticUpdate)
                {
                    exceptionMessage = string.Format(RelationalDatabaseMessages_lng.StoredProcedureWrongFormat, connectionObject.ViewOrTable);
                }
                else
                {
                    exceptionMessage = string.Format(RelationalDatabaseMessages_lng.StoredProcedureWrongFormatForUpdate, connectionObject.ViewOrTable);
                }
            }
            else if (ex.Message.Contains("ORA-01003"))
            {
                return;
            }
            else if (ex.Message.Contains("ORA-01017"))
            {
                exceptionMessage = RelationalDatabaseMessages_lng.PasswordRequired;
            }
            else if (ex.Message.Contains("ORA-01005"))
            {
                exceptionMessage = RelationalDatabaseMessages_lng.PasswordRequired;
            }
            else if (ex.Message.Contains("ORA-12516"))
            {
                exceptionMessage = string.Format(RelationalDatabaseMessages_lng.OracleReachConnectionLimit, connectionObject.Servername);
            }
            else if (ex.Message.Contains("ORA-12154"))
            {
                exceptionMessage = RelationalDatabaseMessages_lng.ServerNotReachable;
            }
            else
            {
                exceptionMessage = ex.Message;
            }
            throw new QUANODORInternalPurposeException(exceptionMessage, ex);
        }

        /// <summary>
        /// Opens a connection to the server of the connection object; a failure is thrown on.
        /// </summary>
        public static bool TestDatabaseConnection(RelationalConnectionObject connectionObject)
        {
            string connectionString = new RelationalCommunicationOracle().BuildConnectionString(connectionObject.Servername, connectionObject.Database, connectionObject.Username, connectionObject.Password);
            using (OracleConnection connect = new OracleConnection(connectionString))
            {
                connect.Open();
            }
            return true;
        }

        /// <summary>
        /// The password is decrypted just long enough to set the builder and is encrypted again
        /// afterwards. ConnectionTimeout is in seconds. Any failure in this method is swallowed,
        /// and an empty string is returned instead of an exception.
        /// </summary>
        private string BuildConnectionString(string servername, string catalog, string username, byte[] password)
        {
            OracleConnectionStringBuilder builder = new OracleConnectionStringBuilder();

            try
            {
                builder.DataSource = servername;
                builder.UserID = username;

                Encrypter.DecryptMemoryString(ref password);
                builder.Password = Encrypter.GetStringFromByteArray(password);
                Encrypter.EncryptMemoryString(ref password);
                builder.ConnectionTimeout = 30;

                string returnValue = builder.ConnectionString;
                return returnValue;
            }
            catch
            {
                return string.Empty;
            }
        }

        /// <summary>
        /// Appends the names of PROCEDURE objects in the user's schema, sorted by name, to the
        /// caller's list. It uses the caller's already open connection and leaves that connection
        /// open.
        /// </summary>
        private static void GetStoredProceduresAndAddToList(ref List<string> ret, ref OracleConnection connection)
        {

            DataTable currentTables = new DataTable();
            string sql = "SELECT OBJECT_NAME FROM USER_OBJECTS WHERE OBJECT_TYPE in ('PROCEDURE') ORDER BY OBJECT_NAME";

            OracleCommand cmd = new OracleCommand();
            cmd.Connection = connection;
            cmd.CommandText = sql;

            using (OracleDataAdapter da = new OracleDataAdapter(cmd))
            {
                da.Fill(currentTables);

                if (currentTables.Rows.Count > 0)

                {
                    DataRow[] drs = null;
                    drs = new DataRow[currentTables.Rows.Count];
                    currentTables.Rows.CopyTo(drs, 0);
                    foreach (DataRow dr in drs)
                    {
                        ret.Add(dr["OBJECT_NAME"].ToString());
                    }
                }
            }
        }
        #endregion
    }
}
