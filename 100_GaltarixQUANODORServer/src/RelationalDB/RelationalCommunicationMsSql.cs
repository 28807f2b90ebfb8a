using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Data.Sql;
using System.Data.SqlClient;
using System.Text;
using Microsoft.SqlServer.Management.Common;
using Microsoft.SqlServer.Management.Smo;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.Server.Helper;
using Galtarix.QUANODOR.Shared;


namespace Galtarix.QUANODOR.Server.RelationalDB
{
    /// <summary>
    /// This class serves as a communication link to a Microsoft SQL database server.
    /// </summary>
    class RelationalCommunicationMsSql : IRelationalDatabase
    {
        /// <summary>
        /// Searches for SQL Server instances within the network
        /// </summary>
        /// <param name="Type">MS SQL database</param>
        /// <returns>SQL Server instances as a string</returns>
        public List<string> SearchServerInNetwork(eRelationalServerType Type)
        {
            List<string> instances = new List<string>();

            //Get DataTable with all found Instances
            DataTable dataTable = SqlDataSourceEnumerator.Instance.GetDataSources();            
            using (DataTableReader reader = dataTable.CreateDataReader())
            {
                try
                {
                    //Now loop through and combine Name and Instance to get full instance name
                    while (reader.Read())
                    {
                        string instanceName = reader["ServerName"].ToString();
                        string instance = reader["InstanceName"].ToString();

                        string fullInstanceName = instanceName;
                        // A default instance has an empty InstanceName and is listed by server
                        // name alone, for example "HOST" instead of "HOST\SQLEXPRESS".
                        if (string.IsNullOrEmpty(instance) == false)
                        {
                            fullInstanceName = fullInstanceName + "\\" + instance;
                        }

                        instances.Add(fullInstanceName);
                    }
                }
                catch (Exception pe)
                {
                    throw new QUANODORInternalPurposeException(pe.Message, pe);
                }
                finally
                {
                    reader.Close();
                }
            }

            return instances;
        }

        /// <summary>
        /// Gets the database list from Microsoft SQL Server database
        /// </summary>
        /// <param name="ConnectionObject"></param>
        /// <returns>List of databases</returns>
        public List<string> GetDatabases(RelationalConnectionObject ConnectionObject)
        {
            List<string> databases = new List<string>();

            ServerConnection sc = BuildConnectionObject(ConnectionObject);
            Microsoft.SqlServer.Management.Smo.Server dataServer = new Microsoft.SqlServer.Management.Smo.Server(sc);
            try
            {
                // Only connection failures get the "server not reachable" message. Other errors
                // pass through unwrapped.
                dataServer.ConnectionContext.Connect();
            }
            catch (ConnectionFailureException pe)
            {
                QUANODORInternalPurposeException cfe = new QUANODORInternalPurposeException(RelationalDatabaseMessages_lng.ServerNotReachable, pe);
                throw cfe;
            }
            
            try
            {
                foreach (Microsoft.SqlServer.Management.Smo.Database db in dataServer.Databases)
                {
                    databases.Add(db.Name);
                }
            }
            catch (Exception pe)
            {
                throw new QUANODORInternalPurposeException(pe.Message, pe);
            }            
            finally
            {
                // Disconnect runs even when enumeration fails, so the SMO connection is not left
                // open.
                dataServer.ConnectionContext.Disconnect();
            }

            return databases;
        }

        /// <summary>
        /// Gets the table and view names of a Microsoft SQL Server database as well as this stored procedures
        /// </summary>
        /// <param name="ConnectionObject"></param>
        /// <returns>List of table and view names as well as this stored procedures</returns>
        public List<string> GetTablesAndViewsAndStoredProcedure(RelationalConnectionObject ConnectionObject)
        {
            List<string> TableViewNames = new List<string>();
            
            // We need a SQL command
            SqlConnection sqlConn = new SqlConnection();
            ServerConnection connectionOb = BuildConnectionObject(ConnectionObject);
            sqlConn.ConnectionString = connectionOb.ConnectionString;

            try
            {
                sqlConn.Open();

                // Tables sort before views because 'BASE TABLE' < 'VIEW', then each group sorts by
                // name.
                DataRow[] retObjs = sqlConn.GetSchema("Tables").Select("TABLE_TYPE IN ('BASE TABLE', 'VIEW')", "TABLE_TYPE ASC, TABLE_NAME ASC");
                string objectName = string.Empty;
                string objectScheme = string.Empty;

                foreach (DataRow dr in retObjs)
                {
                    objectName = dr["TABLE_NAME"].ToString();
                    objectScheme = dr["TABLE_SCHEMA"].ToString();

                    // Objects in dbo are listed by bare name; others as "schema.name", the form
                    // AdaptStringForCustomSchema later splits on the dot.
                    if (objectScheme.ToUpper().Equals("DBO") == false)
                    {
                        objectName = objectScheme + "." + objectName;
                    }

                    TableViewNames.Add(objectName);
                }                
            }
            catch (Exception pe)
            {
                throw new QUANODORInternalPurposeException(pe.Message, pe);
            }
            finally
            {
                sqlConn.Close();
            }

            // Procedures are appended after tables and views on a second connection opened once
            // the first is closed.
            TableViewNames.AddRange(GetOnlyStoredProcedure(ConnectionObject));

            return TableViewNames;
        }

        /// <summary>
        /// Gets the stored procedure of a Microsoft SQL Server database
        /// </summary>
        /// <param name="ConnectionObject">Connection information</param>
        /// <returns>List of stored procedure names</returns>
        public List<string> GetOnlyStoredProcedure(RelationalConnectionObject ConnectionObject)
        {
            List<string> StoredProcedureNames = new List<string>();

            // We need a SQL command
            using (SqlConnection sqlConn = new SqlConnection())
            {
                ServerConnection connectionOb = BuildConnectionObject(ConnectionObject);
                sqlConn.ConnectionString = connectionOb.ConnectionString;

                SqlCommand procedureCommand = new SqlCommand();
                // Only type 'P' rows are read and names carry no schema prefix.
                procedureCommand.CommandText = "SELECT name FROM dbo.sysobjects WHERE type='P' order by name asc";
                procedureCommand.CommandType = CommandType.Text;
                procedureCommand.Connection = sqlConn;

                try
                {
                    sqlConn.Open();
                    SqlDataReader storedProceduresReader = procedureCommand.ExecuteReader();

                    string tempStoredProcedureName = string.Empty;
                    while (storedProceduresReader.Read())
                    {
                        tempStoredProcedureName = storedProceduresReader["name"].ToString();
                        StoredProcedureNames.Add(tempStoredProcedureName);
                    }
                }
                catch (Exception pe)
                {
                    throw new QUANODORInternalPurposeException(pe.Message, pe);
                }
                finally
                {
                    sqlConn.Close();
                }
            }
            return StoredProcedureNames;
            
        }

        /// <summary>
        /// Gets the preview of a relational database and marks the import begin of the selected view or table
        /// </summary>
        /// <param name="ConnectionObject">Connection object of the database</param>
        /// <returns>The preview of a table or view as an array list of array lists</returns>
        public List<List<string>> GetPreview(RelationalConnectionObject ConnectionObject)
        {
            List<List<string>> ValueLines = new List<List<string>>();

            // This request have to before the open connection
            CommandType CommandType = CheckConnectionTypeForTableViewOrStoredProcedure(ConnectionObject);

            // We need a SQL command
            SqlConnection sqlConn = new SqlConnection();
            ServerConnection connectionOb = BuildConnectionObject(ConnectionObject);
            sqlConn.ConnectionString = connectionOb.ConnectionString;

            try
            {
                sqlConn.Open();

                // Get the table header to know the coluns we need
                List<string> TableHeader = GetTableViewHeader(ref sqlConn, ConnectionObject.ViewOrTable, CommandType);
                ValueLines.Add(TableHeader);

                List<string> NewFields = null;

                SqlDataReader dataReader = null;
                SqlCommand sqlCommand = null;

                string sqlStatement = string.Empty;

                // To show the preview select only the numbers of lines the user select
                sqlStatement = CreateSelectTopStatement(ConnectionObject.ViewOrTable, CommandType, ConnectionObject.LinesAsPreview);
                sqlCommand = new SqlCommand(sqlStatement, sqlConn);
                sqlCommand.CommandType = CommandType;
                dataReader = sqlCommand.ExecuteReader();

                if (dataReader.HasRows == true)
                {
                    // The header counts toward LinesAsPreview, so a value of 5 yields the header
                    // plus 4 data rows. For a stored procedure TOP is not applied, and this check
                    // is the only limit.
                    while (dataReader.Read() && (ValueLines.Count < ConnectionObject.LinesAsPreview))
                    {
                        NewFields = new List<string>();
                        foreach(string HeaderField in TableHeader)
                        {
                            // A DBNull value's ToString gives an empty string, so missing values
                            // appear as "".
                            string NewValue = dataReader[HeaderField].ToString();

                            if (string.IsNullOrEmpty(NewValue))
                            {
                                NewValue = string.Empty;
                            }
                            NewFields.Add(NewValue);
                        }
                        ValueLines.Add(NewFields);
                        NewFields = null;
                    }
                }
            }
            catch (Exception pe)
            {
                throw new QUANODORInternalPurposeException(pe.Message, pe);
            }
            finally
            {
                sqlConn.Close();
            }
            return ValueLines;
        }

        /// <summary>
        /// This function creates a text file of a microsoft database
        /// </summary>
        /// <param name="connectionObject"></param>
        /// <param name="targetPath"></param>
        /// <param name="importCounter"></param>
        /// <param name="cancelImport"></param>
        /// <returns></returns>
        public bool CreateFileDump(RelationalConnectionObject connectionObject, string targetPath, out long importCounter, ref bool cancelImport)
        {
            // This is resolved before the writer is created and the connection opened. A failure
            // here leaves no file behind.
            CommandType CommandType = CheckConnectionTypeForTableViewOrStoredProcedure(connectionObject);

            FileDumpCreator tabDelimitedFileCreator = new FileDumpCreator();
            tabDelimitedFileCreator.CreateWriter(targetPath);
            importCounter = 0;

            // We need a SQL command
            SqlConnection sqlConn = new SqlConnection();
            ServerConnection connectionOb = BuildConnectionObject(connectionObject);
            sqlConn.ConnectionString = connectionOb.ConnectionString;

            StringBuilder outputLine = new StringBuilder();

            SqlDataReader dataReader = null;

            try
            {
                sqlConn.Open();

                // Write the header with the names of the columns
                List<string> tableViewHeader = GetTableViewHeader(ref sqlConn, connectionObject.ViewOrTable, CommandType);
                foreach (string Field in tableViewHeader)
                {
                    outputLine.Append(Field);
                    outputLine.Append("\t");
                }
                // Drops the trailing tab. If the header is empty this gets -1 and throws.
                outputLine.Remove(outputLine.Length - 1, 1);
                tabDelimitedFileCreator.WriteLine(outputLine.ToString());

                // import the values of the columns
                string sqlStatement = CreateSelectAllStatement(connectionObject.ViewOrTable, CommandType);
                SqlCommand sqlCommand = new SqlCommand(sqlStatement, sqlConn);
                sqlCommand.CommandType = CommandType;
                // Extend timeout to 2 hours
                sqlCommand.CommandTimeout = (int)(new TimeSpan(2, 0, 0).TotalSeconds);

                dataReader = sqlCommand.ExecuteReader();

                if (dataReader.HasRows == true)
                {
                    while (dataReader.Read())
                    {
                        // Checked once per row, so cancellation takes effect only between rows.
                        // The finally block then deletes the partial file.
                        if (cancelImport == true)
                        {
                            sqlCommand.Cancel();
                            return false;
                        }

                        outputLine.Length = 0;

                        foreach(string Field in tableViewHeader)
                        {
                            string NewValue = dataReader[Field].ToString();

                            if (!string.IsNullOrEmpty(NewValue))
                            {
                                // Embedded tabs and line breaks become spaces so each value stays
                                // in one column and each row on one line.
                                outputLine.Append(RelationalCommunicationOdbc.ValueOnOneLine(NewValue));
                            }
                            outputLine.Append("\t");
                        }

                        outputLine.Remove(outputLine.Length - 1, 1);
                        tabDelimitedFileCreator.WriteLine(outputLine.ToString());

                        // Counts data rows only; the header line is not counted.
                        importCounter++;
                    }
                }
            }
            // This function uses a DataReader so it has to be closed at least.
            finally
            {
                // The writer is closed before the file delete below, since an open handle would
                // block File.Delete.
                tabDelimitedFileCreator.CloseWriter();
                tabDelimitedFileCreator.Dispose();

                if (dataReader != null)
                {
                    dataReader.Close();
                }
                sqlConn.Close();

                if (cancelImport == true)
                {
                    if (File.Exists(targetPath) == true)
                    {
                        File.Delete(targetPath);
                    }
                }
            }

            return true;
        }

        /// <summary>
        /// This function checks if the database has been adapted since the given point of time
        /// </summary>
        /// <param name="connectionObject"></param>
        /// <param name="lastChanges"></param>
        /// <returns></returns>
        public bool DatabaseHasChanged(RelationalConnectionObject connectionObject, DateTime lastChanges)
        {
            DateTime LastChanges = new DateTime();
            bool Value = false;
            string returnString = string.Empty;

            string SqlTemp = string.Empty;

            // We need a SQL command
            SqlConnection sqlConn = new SqlConnection();
            ServerConnection conOb = BuildConnectionObject(connectionObject);
            sqlConn.ConnectionString = conOb.ConnectionString;

            try
            {
                sqlConn.Open();

                if (string.IsNullOrEmpty(connectionObject.StoredProcedureForAutomaticImport) == false)
                {
                    // A stored procedure is expected to return the change time as its first
                    // column. TOP does not apply to procedures, so the whole procedure name runs.
                    SqlTemp = CreateSelectTopStatement(connectionObject.StoredProcedureForAutomaticImport, CommandType.StoredProcedure, 2);

                    SqlCommand sqlCommand = new SqlCommand(SqlTemp, sqlConn);

                    // A null scalar throws here and is swallowed by the catch, leaving
                    // returnString empty.
                    returnString = sqlCommand.ExecuteScalar().ToString();
                }
                else
                {
                    // The index usage stats hold no row until the object has been updated since
                    // the server started, so the query can return nothing.
                    SqlTemp = "SELECT MAX(last_user_update) from sys.dm_db_index_usage_stats where database_id = DB_ID(@DATABASE) " +
                              "and OBJECT_ID = object_id(@TABLEORVIEW)";

                    using (SqlCommand sqlCommand = new SqlCommand(SqlTemp, sqlConn))
                    {
                        sqlCommand.Parameters.AddWithValue("@DATABASE", connectionObject.Database);
                        sqlCommand.Parameters.AddWithValue("@TABLEORVIEW", connectionObject.ViewOrTable);

                        returnString = sqlCommand.ExecuteScalar().ToString();
                    }
                }
            }
            catch
            {
                // This function can fail because of query and if the database is empty!
            }
            finally
            {
                sqlConn.Close();
            }

            if (string.IsNullOrEmpty(returnString) == false)
            {
                // Parsing uses the current culture, matching the culture ToString used when
                // producing the value.
                if (DateTime.TryParse(returnString, out LastChanges) == false)
                {
                    // In this case the string cannot be converted.
                    throw new Exception(String.Format(RelationalDatabaseMessages_lng.AutomaticUpdateParseFail, returnString));
                }
            }
            else
            {
                // The database is empty and we can ignore it
                LastChanges = System.DateTime.MaxValue;
            }

            
            // Strictly newer than lastChanges counts as changed; an equal time does not.
            if (lastChanges < LastChanges)
            {
                Value = true;
            }

            return Value;
        }

        /// <summary>
        /// Opens a connection to the server and database of the connection object; a failure is thrown on.
        /// </summary>
        public static bool TestDatabaseConnection(RelationalConnectionObject connectionObject)
        {
            using (SqlConnection sqlConn = new SqlConnection(BuildConnectionObject(connectionObject).ConnectionString))
            {
                sqlConn.Open();
            }
            return true;
        }

        /// <summary>
        /// Builds the connection object for the Microsoft database
        /// </summary>
        /// <param name="ConnectionObject"></param>
        /// <returns></returns>
        private static ServerConnection BuildConnectionObject(RelationalConnectionObject ConnectionObject)
        {
            ServerConnection ConnectionOb = new ServerConnection();
            byte[] password;

            try
            {
                ConnectionOb.ServerInstance = ConnectionObject.Servername;
                // With integrated security no login or password is set.
                ConnectionOb.LoginSecure = ConnectionObject.UseWindowsAuthentification;

                if (ConnectionObject.UseWindowsAuthentification == false)
                {
                    ConnectionOb.Login = ConnectionObject.Username;
                    password = ConnectionObject.Password;
                    // The password is decrypted only long enough to copy it to a string and then
                    // encrypted again in place, so the byte array given by the caller stays
                    // encrypted afterwards.
                    Encrypter.DecryptMemoryString(ref password);
                    ConnectionOb.Password = Encrypter.GetStringFromByteArray(password); 
                    Encrypter.EncryptMemoryString(ref password);
                }
                if (string.IsNullOrEmpty(ConnectionObject.Database) == false)
                {
                    ConnectionOb.DatabaseName = ConnectionObject.Database;
                }
                // Extend timeout to 2 hours
                ConnectionOb.StatementTimeout = (int)(new TimeSpan(2, 0, 0).TotalSeconds);
            }
            catch (Exception pe)
            {
                string exceptionMessage = pe.Message;
                if (pe.InnerException != null)
                {
                    // The inner exception text is appended directly after the message, with no
                    // separator.
                    exceptionMessage += "Inner: " + pe.InnerException;
                }

                throw new Exception(exceptionMessage, pe);
            }

            return ConnectionOb;
        }

        /// <summary>
        /// This function get the header of a table or view and store it in a string array.
        /// </summary>
        /// <param name="Connection"></param>
        /// <param name="ViewOrTable"></param>
        /// <param name="command"></param>
        /// <returns></returns>
        private List<string> GetTableViewHeader(ref SqlConnection Connection, string ViewOrTable, CommandType commandType)
        {
            List<string> Fields = new List<string>();

            SqlDataReader dataReader = null;
            SqlCommand sqlCommand = null;

            // Only the column names are needed. For a stored procedure the whole procedure runs
            // because TOP does not apply.
            string sqlStatement = CreateSelectTopStatement(ViewOrTable, commandType, 2);

            // Read the first row and get or the field of it, but we need only the field names
            sqlCommand = new SqlCommand(sqlStatement, Connection);            

            dataReader = sqlCommand.ExecuteReader();
            try
            {
                // FieldCount is available without calling Read, so a table with no rows still
                // gives its column names.
                for (int i = 0; i < dataReader.FieldCount; i++)
                {
                    string fieldName = dataReader.GetName(i).ToString();
                    Fields.Add(fieldName);
                }
            }
            catch (Exception pe)
            {
                throw new QUANODORInternalPurposeException(pe.Message, pe);
            }
            finally
            {
                dataReader.Close();
            }
            return Fields;
        }

        /// <summary>
        /// If the connection should use a stored procedure or a table/view this function gives this information back.
        /// </summary>
        /// <param name="connOb"></param>
        /// <returns></returns>
        private static CommandType CheckConnectionTypeForTableViewOrStoredProcedure(RelationalConnectionObject connOb)
        {
            CommandType ConType = CommandType.Text;

            // We need a SQL command
            SqlConnection sqlConn = new SqlConnection();
            ServerConnection connOpe = BuildConnectionObject(connOb);
            sqlConn.ConnectionString = connOpe.ConnectionString;

            // This to avoid a SQL Injection attack
            string ViewOrTable = Utilities.ParseSqlStatement(connOb.ViewOrTable);
            
            try
            {
                sqlConn.Open();

                // Get the all entries for this table
                string strStatement = "SELECT type FROM sysobjects WHERE name = @VIEWORTABLE";

                using (SqlCommand sqlCommand = new SqlCommand(strStatement, sqlConn))
                {
                    sqlCommand.Parameters.AddWithValue("@VIEWORTABLE", ViewOrTable);

                    SqlDataReader dataReader = sqlCommand.ExecuteReader();

                    string type = string.Empty;
                    // Only the first match is used. When no object matches, the default Text is
                    // returned.
                    if (dataReader.Read())
                    {
                        type = dataReader["type"].ToString();
                        type = type.Trim();
                        type = type.ToLower();

                        // 'p' is a stored procedure and 'u' or 'v' is a table or view. Any other
                        // type is rejected.
                        if (type == "p")
                        {
                            ConType = CommandType.StoredProcedure;
                        }
                        else if ((type == "u") || (type == "v"))
                        {
                            ConType = CommandType.Text;
                        }
                        else
                        {
                            string errorMessage = string.Format(RelationalDatabaseMessages_lng.UnknownTableType, type);
                            throw new Exception(errorMessage);
                        }
                    }
                }
            }
            catch (Exception pe)
            {
                throw new QUANODORInternalPurposeException(pe.Message, pe);
            }
            finally
            {
                sqlConn.Close();
            }
            return ConType;
        }

        /// <summary>
        /// Creates the create statement dependended of the command type
        /// </summary>
        /// <param name="tableOrViewName">The string to select from</param>
        /// <param name="commandType">CommandType of Microsoft SQL Command</param>
        /// <returns>Statement to select all objects from a given object</returns>
        private static string CreateSelectAllStatement(string tableOrViewName, CommandType commandType)
        {
            string parsedTableOrViewName = Utilities.ParseSqlStatement(tableOrViewName);

            string statement = string.Empty;

            switch (commandType)
            {
                case CommandType.StoredProcedure:
                    // For a stored procedure the statement is the procedure name alone, executed
                    // with CommandType.StoredProcedure.
                    statement = parsedTableOrViewName;
                    break;
                case CommandType.Text:
                case CommandType.TableDirect:
                    // The name is wrapped in square brackets, e.g. "sales.orders" becomes
                    // [sales].[orders].
                    statement = "SELECT * FROM [" + AdaptStringForCustomSchema(parsedTableOrViewName) + "];";
                    break;
            }
            return statement;
        }

        /// <summary>
        /// Creates the create statement dependended of the command type with a given Top-Number
        /// </summary>
        /// <param name="tableOrViewName">The string to select from</param>
        /// <param name="commandType">CommandType of Microsoft SQL Command</param>
        /// <param name="topNumber">The top number of lines to receive</param>
        /// <returns>Statement to select only topNumber lines from a given object</returns>
        private static string CreateSelectTopStatement(string tableOrViewName, CommandType commandType, int topNumber)
        {
            string parsedTableOrViewName = Utilities.ParseSqlStatement(tableOrViewName);

            string statement = string.Empty;

            switch (commandType)
            {
                case CommandType.StoredProcedure:
                    // TOP cannot apply to a procedure call, so topNumber is ignored and callers
                    // must limit rows themselves.
                    statement = parsedTableOrViewName;
                    break;
                case CommandType.Text:
                case CommandType.TableDirect:
                    statement = "SELECT TOP " + topNumber.ToString() + " * FROM [" + AdaptStringForCustomSchema(parsedTableOrViewName) + "]";
                    break;
            }
            return statement;
        }

        /// <summary>
        /// Adapt the string to the SQL syntax if the scheme is different to dbo
        /// </summary>
        /// <param name="parsedViewOrTableName"></param>
        /// <returns></returns>
        private static string AdaptStringForCustomSchema(string parsedViewOrTableName)
        {
            string viewOrTable = parsedViewOrTableName;

            string[] SchemaViewOrTable = parsedViewOrTableName.Split(new char[] { '.' });
            // Only the first dot is treated as a separator. "a.b.c" becomes [a].[b] and the rest
            // is dropped.
            if (SchemaViewOrTable.Length > 1)
            {
                viewOrTable = SchemaViewOrTable[0] + "].[" + SchemaViewOrTable[1];
            }

            return viewOrTable;
        }
    } // class RelationalCommunicationMsSql
} // Namespace
