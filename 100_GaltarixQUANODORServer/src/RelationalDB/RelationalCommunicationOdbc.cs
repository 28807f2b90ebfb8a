/*
 * Connects to data sources through ODBC by data source name. The DSN list comes from the
 * machine-wide and then the per-user ODBC registry keys. Every other call turns the connection
 * object into a DSN connection string with CreateConnectionString, opens its own OdbcConnection
 * and closes it before returning. GetPreview, CreateFileDump and DatabaseHasChanged all go through
 * GetDataTable, which loads the whole table or view into memory with one SELECT before any row
 * becomes a preview list or a tab-separated dump line. Driver errors go through
 * HandleODBCExceptions, which always throws, so code after a failed Open is never reached.
 */
using Microsoft.SqlServer.Management.Smo;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.Data.Odbc;
using System.Data.SqlClient;
using System.Linq;
using System.Text;
using Microsoft.SqlServer.Management.Smo.Wmi;
using System.Data;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.Server.Helper;
using Galtarix.QUANODOR.Shared;

namespace Galtarix.QUANODOR.Server.RelationalDB
{
    internal class RelationalCommunicationOdbc : IRelationalDatabase
    {
        #region "Network search and connect functions"

        /// <summary>
        /// Never returns: a NotSupportedException carrying the localized NetworkSearchNotPossible
        /// text is wrapped in QUANODORInternalPurposeException and thrown.
        /// </summary>
        public List<string> SearchServerInNetwork(eRelationalServerType Type)
        {
            Exception ex = new NotSupportedException(RelationalDatabaseMessages_lng.NetworkSearchNotPossible);
            throw new QUANODORInternalPurposeException(ex.Message, ex);
        }

        /// <summary>
        /// Returns DSN names, not databases inside a server. Machine-wide names come first, in the
        /// order the registry returns them, followed by per-user names not already listed. A
        /// missing key is skipped, so with neither key present the list is empty. A read error is
        /// wrapped and thrown after the key is closed in finally.
        /// </summary>
        public List<string> GetDatabases(RelationalConnectionObject ConnectionObject)
        {
            List<string> returnValue = new List<string>();
            int valueCount = 0;
            RegistryKey registryKey = Registry.LocalMachine.OpenSubKey(@"Software\ODBC\ODBC.INI\ODBC Data Sources");

            if (registryKey != null)
            {
                try
                {
                    if (registryKey.ValueCount > 0)
                    {
                        foreach (string sValue in registryKey.GetValueNames())
                        {
                            returnValue.Add(sValue);
                        }
                    }
                }
                catch (Exception e)
                {
                    throw new QUANODORInternalPurposeException(e.Message, e);
                }
                finally
                {
                    registryKey.Close();
                }
            }

            // Contains compares ordinally and case-sensitively, so a user DSN that differs from a
            // machine DSN only in letter case is listed twice.
            registryKey = Registry.CurrentUser.OpenSubKey(@"Software\ODBC\ODBC.INI\ODBC Data Sources");
            if (registryKey != null)
            {
                try
                {
                    if (registryKey.ValueCount > 0)
                    {
                        foreach (string sValue in registryKey.GetValueNames())
                        {
                            if (!returnValue.Contains(sValue))
                                returnValue.Add(sValue);
                            else
                                valueCount++;
                        }
                    }
                }
                catch (Exception e)
                {
                    throw new QUANODORInternalPurposeException(e.Message, e);
                }
                finally
                {
                    registryKey.Close();
                }
            }
            return returnValue;
        }

        /// <summary>
        /// Lists table names first and view names after them, each group sorted by name through
        /// DataTable.Select. No procedure names are added here.
        /// </summary>
        public List<string> GetTablesAndViewsAndStoredProcedure(RelationalConnectionObject ConnectionObject)
        {
            string connectionString = CreateConnectionString(ConnectionObject);

            OdbcConnection odbcConn = new OdbcConnection(connectionString);
            List<string> ret = new List<string>();
            // HandleODBCExceptions throws in every branch, so a failed Open never reaches the
            // schema queries below.
            try
            {
                odbcConn.Open();
            }
            catch (OdbcException e)
            {
                HandleODBCExceptions(e, true);
            }
            catch (Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            try
            {
                // Select keeps only schema rows whose TABLE_TYPE is exactly TABLE or VIEW, so
                // entries the driver reports under any other type in the same collection are
                // dropped.
                DataRow[] tableNames = odbcConn.GetSchema("Tables").Select("TABLE_TYPE = 'TABLE'", "TABLE_NAME ASC");
                DataRow[] viewNames = odbcConn.GetSchema("Views").Select("TABLE_TYPE = 'VIEW'", "TABLE_NAME ASC");


                foreach (DataRow dr in tableNames)
                {
                    ret.Add(dr["TABLE_NAME"].ToString());
                }
                foreach (DataRow dr in viewNames)
                {
                    ret.Add(dr["TABLE_NAME"].ToString());
                }


            }
            catch (Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                // Runs whether or not the schema reads succeed, so the connection opened above is
                // always closed.
                odbcConn.Close();
            }
            return ret;
        }

        public List<string> GetOnlyStoredProcedure(RelationalConnectionObject ConnectionObject)
        {
            // Throws a plain Exception, not QUANODORInternalPurposeException as the other unsupported
            // calls do.
            throw new Exception("ODBC does not support stored procedure.");
        }

        /// <summary>
        /// Returns a header list of column names followed by data rows, with every cell as text.
        /// The row bound is LinesAsPreview - 1. With LinesAsPreview = 10 and 25 rows, j runs 0 to
        /// 8, giving 9 data rows and 10 lists in all counting the header. With LinesAsPreview of 0
        /// or 1, only the header comes back.
        /// </summary>
        public List<List<string>> GetPreview(RelationalConnectionObject ConnectionObject)
        {
            List<List<string>> ret = new List<List<string>>();
            try
            {
                DataTable dataTable = GetDataTable(ConnectionObject);
                List<string> headerList = new List<string>();


                for (int i = 0; i < dataTable.Columns.Count; i++)
                {
                    string str = dataTable.Columns[i].ToString();
                    headerList.Add(str);
                }

                ret.Add(headerList);

                List<string> row = null;

                for (int j = 0, tmax = Math.Min(ConnectionObject.LinesAsPreview - 1, dataTable.Rows.Count); j < tmax; j++)
                {
                    row = new List<string>();
                    string valueToInsert;
                    foreach (string columnString in headerList)
                    {
                        // Cells are read by column name, and a DBNull cell prints as an empty
                        // string.
                        valueToInsert = dataTable.Rows[j][columnString].ToString();

                        if (string.IsNullOrEmpty(valueToInsert))
                        {
                            valueToInsert = string.Empty;
                        }

                        row.Add(valueToInsert);
                    }
                    ret.Add(row);
                }
            }
            catch (OdbcException e)
            {
                HandleODBCExceptions(e, true);
            }
            catch (Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }

            return ret;
        }



        /// <summary>
        /// Writes a header line and then every row as tab-separated lines. It returns false if
        /// cancelImport is true before a row and true otherwise. The whole table is loaded before
        /// the writer is created, so a failed load throws before any writer exists. importCounter
        /// counts data rows only, not the header. Only OdbcException is translated here, and it
        /// ends as a plain Exception. The writer is closed in finally in every case, including on
        /// cancel, and the rows written so far stay written.
        /// </summary>
        public bool CreateFileDump(RelationalConnectionObject connectionObject, string targetPath, out Int64 importCounter, ref bool cancelImport)
        {
            DataTable dataTable = GetDataTable(connectionObject);
            StringBuilder sb = new StringBuilder();

            FileDumpCreator fdc = new FileDumpCreator();
            fdc.CreateWriter(targetPath);

            importCounter = 0;

            try
            {
                List<String> tableHeader = GetTableViewHeader(dataTable);

                foreach (string sColumn in tableHeader)
                {
                    sb.Append(sColumn);
                    sb.Append("\t");
                }

                // Drops the trailing tab so columns are separated by exactly one tab and no tab
                // ends the line.
                sb.Remove(sb.Length - 1, 1);
                fdc.WriteLine(sb.ToString());

                for (int j = 0; j < dataTable.Rows.Count; j++)
                {
                    // The flag is a ref argument read once before each row, so a cancel takes
                    // effect between rows, never in the middle of one.
                    if (cancelImport)
                    {
                        return false;
                    }
                    sb.Length = 0; //clear string
                    foreach (string sColumn in tableHeader)
                    {
                        // An empty or DBNull cell adds nothing but its tab. For example, values a,
                        // DBNull and c give the line a\t\tc.
                        string valueToInsert = dataTable.Rows[j][sColumn].ToString();
                        if (!string.IsNullOrEmpty(valueToInsert))
                            sb.Append(ValueOnOneLine(valueToInsert));
                        sb.Append("\t");
                    }
                    sb.Remove(sb.Length - 1, 1);
                    fdc.WriteLine(sb.ToString());
                    importCounter++;
                }
            }
            catch (OdbcException e)
            {
                HandleODBCExceptions(e, false);
            }
            finally
            {
                fdc.CloseWriter();
            }
            return true;
        }

        /// <summary>
        /// Returns column names in column order. The dump reads every cell by these names, so
        /// header and values stay aligned.
        /// </summary>
        private List<string> GetTableViewHeader(DataTable dataTable)
        {
            List<string> headerList = new List<string>();

            for (int i = 0; i < dataTable.Columns.Count; i++)
            {
                string sColumn = dataTable.Columns[i].ToString();
                headerList.Add(sColumn);
            }

            return headerList;
        }



        /// <summary>
        /// Loads the whole table, which throws for an unreachable source or an unknown table.
        /// Otherwise it returns true whatever lastChanges holds.
        /// </summary>
        public bool DatabaseHasChanged(RelationalConnectionObject connectionObject, DateTime lastChanges)
        {
            DataTable dataTable = GetDataTable(connectionObject);
            return true;
        }

        #endregion

        #region "Supportive Methods"

        /// <summary>
        /// Builds a DSN-based connection string. Uid and Pwd are set only when a username is given;
        /// otherwise the DSN's own settings apply.
        /// </summary>
        /// <summary>
        /// Opens a connection to the data source of the connection object; a failure is thrown on.
        /// </summary>
        public static bool TestDatabaseConnection(RelationalConnectionObject connectionObject)
        {
            // A new instance is created here because a static method can only reach the instance
            // method CreateConnectionString through an instance. Only OdbcException is translated;
            // any other failure passes through unchanged. The method returns true or throws, never
            // false.
            using (OdbcConnection odbcConn = new OdbcConnection(new RelationalCommunicationOdbc().CreateConnectionString(connectionObject)))
            {
                try
                {
                    odbcConn.Open();
                }
                catch (OdbcException e)
                {
                    HandleODBCExceptions(e, true);
                }
            }
            return true;
        }

        private string CreateConnectionString(RelationalConnectionObject ConnectionObject)
        {
            OdbcConnectionStringBuilder connectionStringBuilder = new OdbcConnectionStringBuilder();

            try
            {
                // The Database field is used as a DSN name, the same kind of name GetDatabases
                // lists.
                connectionStringBuilder.Dsn = ConnectionObject.Database;
       
                if (!string.IsNullOrEmpty(ConnectionObject.Username))
                {
                    connectionStringBuilder["Uid"] = ConnectionObject.Username;
                    // The password bytes are decrypted only while the string is read and are
                    // encrypted again right after, so the array goes back to its encrypted form.
                    byte[] pass = ConnectionObject.Password;
                    Encrypter.DecryptMemoryString(ref pass);
                    connectionStringBuilder["Pwd"] = Encrypter.GetStringFromByteArray(pass);
                    Encrypter.EncryptMemoryString(ref pass);
                }
            }
            catch (Exception e)
            {
                // Callers therefore see QUANODORInternalPurposeException rather than the builder's
                // own exception type.
                throw new QUANODORInternalPurposeException(e.Message, e);
            }

            return connectionStringBuilder.ConnectionString;
        }

        /// <summary>
        /// Opens its own connection and runs SELECT * over the name as returned by
        /// Utilities.ParseSqlStatement. One DataTable is filled with every row, so memory use grows
        /// with the table size. Open failures are translated as in the other methods, and the
        /// connection is closed in finally whether or not the fill succeeds.
        /// </summary>
        private DataTable GetDataTable(RelationalConnectionObject connectionObject)
        {
            DataTable dataTable = new DataTable();

            string connectionString = CreateConnectionString(connectionObject);

            OdbcConnection odbcConn = new OdbcConnection(connectionString);

            try
            {
                odbcConn.Open();
            }
            catch (OdbcException e)
            {
                HandleODBCExceptions(e, true);
            }
            catch (Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }

            try
            {
                string sql = Utilities.ParseSqlStatement(connectionObject.ViewOrTable);

                string getAllDataOnlySQL = "SELECT * FROM " + sql;
                OdbcCommand odbcCommand = new OdbcCommand(getAllDataOnlySQL);
                odbcCommand.Connection = odbcConn;
                OdbcDataAdapter da = new OdbcDataAdapter(odbcCommand);
                da.Fill(dataTable);
            }
            catch (Exception e)
            {
                throw new QUANODORInternalPurposeException(e.Message, e);
            }
            finally
            {
                odbcConn.Close();
            }
            return dataTable;
        }

        /// <summary>
        /// A value as the dumps of ODBC, SQL Server and Oracle write it: tabs and line breaks
        /// become spaces, so the value stays in its column and the row on one line.
        /// </summary>
        internal static string ValueOnOneLine(string value)
        {
            // \r\n is replaced before \r and \n, so a Windows line break becomes one space, not
            // two. For example, "a\r\nb" gives "a b" and "a\tb" gives "a b".
            return value.Replace("\t", " ").Replace("\r\n", " ").Replace("\r", " ").Replace("\n", " ");
        }

        /// <summary>
        /// Always throws. The message is searched for ODBC state codes in brackets; for example,
        /// [IM002] yields ODBCDatabaseNotAvailable and [42000] yields PasswordRequired. An
        /// unrecognized code throws at once with the driver's own message and the original
        /// exception as inner. For a recognized code, the flag picks
        /// QUANODORInternalPurposeException or a plain Exception, and neither of these carries the
        /// original exception.
        /// </summary>
        private static void HandleODBCExceptions(OdbcException ex, bool throwAsQUANODORInternalPurposeException)
        {
            string exceptionMessage = string.Empty;
            if (ex.Message.Contains("[IM014]"))
            {
                exceptionMessage = RelationalDatabaseMessages_lng.WrongODBCDriver;
            }
            else if (ex.Message.Contains("[42000]"))
            {
                exceptionMessage = RelationalDatabaseMessages_lng.PasswordRequired;
            }
            else if (ex.Message.Contains("[IM006]"))
            {
                exceptionMessage = RelationalDatabaseMessages_lng.ODBCDatabaseNotSelected;
            }
            else if (ex.Message.Contains("[IM002]"))
            {
                exceptionMessage = RelationalDatabaseMessages_lng.ODBCDatabaseNotAvailable;
            }
            else
            {
                exceptionMessage = RelationalDatabaseMessages_lng.WrongODBCDriver;
                throw new QUANODORInternalPurposeException(ex.Message, ex);
            }

            if (throwAsQUANODORInternalPurposeException)
            {
                throw new QUANODORInternalPurposeException(exceptionMessage);
            }
            else
            {
                throw new Exception(exceptionMessage);
            }
        }
        #endregion
    }
}
