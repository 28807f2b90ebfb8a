/*
 * Implements Idb for Oracle through ODP.NET (Oracle.DataAccess.Client). As in the ODBC class, one
 * static OracleConnection is shared by every instance and replaced only when the connection string
 * changes apart from the password, which also drops the instance's cached object list.
 * OpenConnection first requires a registered ODP.NET provider. Name checks try tables, views and
 * then synonyms through GetSchema and may rewrite TableName into its stored, optionally
 * owner-qualified form. The table and view list comes from a query on USER_OBJECTS, getQueryData
 * goes through CscSQLDataTable, and the connection-string helpers use
 * OracleConnectionStringBuilder, with a plain-text fallback for masking.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Microsoft.Win32;
using System.Windows.Forms;
using Oracle.DataAccess.Client;
using Galtarix.Cascade.Project;

namespace Galtarix.Database
{
    /// <summary>
    /// ConnectionString must be set before any schema method opens the shared connection.
    /// </summary>
    public class Oracle : Idb
    {
        /// <summary>
        /// Static and shared by all Oracle instances; any instance with a different connection
        /// string replaces it.
        /// </summary>
        private static OracleConnection _oracleConnection;
        /// <summary>
        /// Cached rows with OBJECT_NAME and OBJECT_TYPE, tables before views. It is null until
        /// loaded, after the connection is replaced, or when the query returns no rows.
        /// </summary>
        private DataRow[] _tableViews = null;
        /// <summary>
        /// Last failure message from checkConnection or RefreshConnection.
        /// </summary>
        private string _lastError;

        public string ConnectionString { get; set; }

        public string TableName { get; set; }

        #region "Constructor"

        public Oracle()
        { }

        /// <summary>
        /// ConnectionString is null at this point, so only a null ConnStr skips opening; otherwise
        /// connection errors propagate from the constructor.
        /// </summary>
        public Oracle(string ConnStr)
        {
            if (ConnectionString != ConnStr)
            {
                ConnectionString = ConnStr;
                OpenConnection();
            }
        }

        /// <summary>
        /// Same as the single-argument form, and it also stores the table name.
        /// </summary>
        public Oracle(string ConnStr, string TblName)
        {
            if (ConnectionString != ConnStr || TableName != TblName)
            {
                ConnectionString = ConnStr;
                TableName = TblName;
                OpenConnection();
            }
        }

        #endregion "Constructor"

        #region "Public Funtions"

        /// <summary>
        /// A provider that is not registered also lands here, with the message of a parameterless
        /// Exception rather than the registry detail that the out overload gives.
        /// </summary>
        public bool checkConnection()
        {
            try
            {
                _lastError = string.Empty;

                OpenConnection();
                return true;
            }
            catch (Exception e)
            {
                _lastError = e.Message;
                return false;
            }
        }

        /// <summary>
        /// The same check for callers that show why it failed: error tells that the provider is not registered
        /// (null when it is).
        /// </summary>
        public static bool checkOracleProviderComponent(out Exception error)
        {
            bool isInstalled = checkOracleProviderComponent();
            error = isInstalled ? null : new NotSupportedException("ODP.NET 2.112.2.0 or later is not registered (HKLM\\SOFTWARE\\ORACLE\\ODP.NET).");
            return isInstalled;
        }

        public static bool checkOracleProviderComponent()
        {
            bool isInstalled = false;
            RegistryKey rKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\ORACLE\\ODP.NET");
            if (rKey != null)
            {
                string[] subKeys = rKey.GetSubKeyNames();
                foreach (string keyName in subKeys)
                {
                    if (string.Compare(keyName, "2.112.2.0") >= 0)
                    {
                        isInstalled = true;
                        break;
                    }
                }
            }
            return isInstalled;
        }

        /// <summary>
        /// Tries tables, then views, then synonyms, and stops at the first hit; that hit may
        /// rewrite TableName. Any error gives false.
        /// </summary>
        public bool checkTableName()
        {
            try
            {
                OpenConnection();
                bool isExist = CheckTableName();
                if (!isExist)
                {
                    isExist = CheckViewName();
                }
                if (!isExist)
                {
                    isExist = CheckSynonymName();
                }

                return isExist;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Loads the cache when needed and returns its size, which is 0 when the user owns no
        /// tables or views.
        /// </summary>
        public int initTablesViews()
        {
            try 
            {
                OpenConnection();
                InitializeTablesViews();
            }catch (Exception ex) {throw ex; }

            if (_tableViews != null)
                return _tableViews.Length;
            else
                return 0;
        }

        /// <summary>
        /// With no cached rows the array stays null and the indexing throws; otherwise index
        /// follows the query's order, tables first.
        /// </summary>
        public void getTablesViews(int index, ref string name)
        {
            try
            {
                OpenConnection();
                if (_tableViews == null)
                {
                    InitializeTablesViews();
                }
                name = _tableViews[index]["OBJECT_NAME"].ToString();
            }
            catch (Exception ex) {throw ex; }
        }

        /// <summary>
        /// Same flow as the ODBC version but with the Oracle connection type. Columns come from
        /// CscSQLDataTable's fields for TableName, and rows are copied cell by cell by column name
        /// after AddSelectTop(maxRecords).
        /// </summary>
        public System.Data.DataTable getQueryData(int maxRecords)
        {

            CscSQLDataTable db = new CscSQLDataTable();
            DataTable dt = new DataTable();
            try
            {
                db.ConnectionType = CscSQLCNType.CscSQLCNTypeOracle;
                db.ConnectionString = ConnectionString;
                db.TableName = TableName;

                CreateColumns(ref dt, db);

                CscSQLQuery sqlQuery = db.CreateQuery();
                sqlQuery.AddSelectTop(maxRecords);

                CscSQLRecordset sqlRs = sqlQuery.ExecuteQuery();
                for (int i = 0; i < sqlRs.RecordCount; i++)
                {
                    DataRow datarow = dt.Rows.Add();
                    CscSQLRow sqlRow = sqlRs.RowByIndex(i);
                    foreach (DataColumn dc in datarow.Table.Columns)
                    {
                        datarow[dc.ColumnName] = sqlRow.CellByName(dc.ColumnName).Value;
                    }

                }
            }
            catch (Exception ex){ throw ex; }
            return dt;
        }

        #endregion "Public Funtions"

        #region "Connection Functions"
        public CnTyp ConnectionType
        {
            get
            {
                return CnTyp.eCTORACLE;
            }
        }

        /// <summary>
        /// Returns the parsed password; an unparseable string is treated as empty and gives an
        /// empty password.
        /// </summary>
        public string GetPwdFormCnString(string cnString)
        {
            OracleConnectionStringBuilder connStr 
                = new OracleConnectionStringBuilder();
            try
            {
                connStr.ConnectionString = cnString;
            }
            catch
            {
                connStr.ConnectionString = string.Empty;
            }
            return connStr.Password;
        }

        /// <summary>
        /// Any string the builder accepts is valid, including an empty one; only a parse failure
        /// gives false.
        /// </summary>
        public bool IsCnStringValid(string cnString)
        {
            OracleConnectionStringBuilder connStr
                = new OracleConnectionStringBuilder();
            bool valid;
            try
            {
                connStr.ConnectionString = cnString;
                valid = true;
            }
            catch
            {
                valid = false;
            }
            connStr = null;
            return valid;
        }

        /// <summary>
        /// With the provider registered, the builder masks a non-empty password with one asterisk
        /// per character and rewrites the string; an unparseable string is returned unchanged.
        /// </summary>
        public string HidePwdInCnString(string cnString)
        {
            string resinCnString = string.Empty;
            if (checkOracleProviderComponent())
            {
                string pwdVal = string.Empty;
                OracleConnectionStringBuilder connStr
                    = new OracleConnectionStringBuilder();
                try
                {
                    connStr.ConnectionString = cnString;
                }
                catch
                {
                    return cnString;
                }
                pwdVal = connStr.Password;
                if (pwdVal != string.Empty)
                {
                    pwdVal = new string(char.Parse("*"), pwdVal.Length);
                    connStr.Password = pwdVal;
                }
                resinCnString = connStr.ConnectionString;
            }
            else
            {
                // Text fallback: only a segment written exactly as PASSWORD=value is masked, e.g.
                // "USER ID=app;PASSWORD=abc" becomes "USER ID=app;PASSWORD=***". When no such
                // segment exists, or the input is empty, the result is an empty string, not the
                // input.
                if (cnString != string.Empty)
                {
                    string[] srcArr = cnString.Split(';');
                    foreach (string value in srcArr)
                    {
                        string[] parm = value.Split('=');
                        // A value containing '=' splits into more than two parts and is not
                        // masked.
                        if (parm.Length == 2 && parm[0] == "PASSWORD")
                        {
                            // Replace rewrites every occurrence of the segment text anywhere in
                            // the string.
                            resinCnString = cnString.Replace(value, "PASSWORD="
                                + new string(char.Parse("*"), parm[1].Length));
                        }
                    }
                }
            }
            return resinCnString;
        }

        /// <summary>
        /// Only an existing non-empty password is replaced, and no password is added otherwise. An
        /// unparseable input yields an empty string.
        /// </summary>
        public string ReplacePwdInCnString(string cnString, string newPwd)
        {
            OracleConnectionStringBuilder connStr 
                = new OracleConnectionStringBuilder();
            try
            {
                connStr.ConnectionString = cnString;
            }
            catch
            {
                connStr.ConnectionString = string.Empty;
            }
            
            if (connStr.Password != string.Empty)
            {
                connStr.Password = newPwd;
            }

            return connStr.ConnectionString;
        }
        #endregion "Connection Functions"

        #region "Private Functions"

        /// <summary>
        /// A missing or older ODP.NET registration throws before any connection work. The shared
        /// connection is rebuilt only when the string differs apart from Password, and an equal but
        /// closed connection is reopened.
        /// </summary>
        private void OpenConnection()
        {
            try
            {
                if (!checkOracleProviderComponent())
                {
                    throw new Exception();
                }
                if (!isEqualConnectionString(ConnectionString))
                {
                    CloseConnection();
                    // The cached list came from the old connection and has to be reloaded.
                    _tableViews = null;
                    _oracleConnection = new OracleConnection(ConnectionString);
                 }

                if (_oracleConnection.State != ConnectionState.Open)
                {
                    _oracleConnection.Open();
                }
            }
            catch (Exception ex) { throw ex; }
        }

        /// <summary>
        /// Static, so it closes the connection shared by all instances; a null or not-open
        /// connection is left as it is. After closing, the field is null, so the next
        /// OpenConnection creates a new one.
        /// </summary>
        public static void CloseConnection()
        {
            if (_oracleConnection == null)
            {
                return;
            }
            else
            {
                if (_oracleConnection.State != ConnectionState.Open)
                {
                    return;
                }

                try
                {
                    _oracleConnection.Close();
                    _oracleConnection.Dispose();
                    _oracleConnection = null;

                }
                catch (Exception ex) { throw ex; }
            }
        }

        private bool CheckViewName()
        {
            return CheckNameExist("Views", "VIEW_NAME");
        }

        private bool CheckTableName()
        {
            return CheckNameExist("Tables", "TABLE_NAME");
        }

        private bool CheckSynonymName()
        {
            return CheckNameExist("Synonyms", "SYNONYM_NAME");
        }

        /// <summary>
        /// collectionName is a GetSchema collection and collectionFieldName is its name column.
        /// Double quotes are removed from TableName first. A dotted name is split into owner and
        /// name, and the schema request is restricted to that owner. A null TableName throws and is
        /// reported as false.
        /// </summary>
        private bool CheckNameExist(string collectionName, string collectionFieldName)
        {
            bool exist = false;
            try
            {
                bool isMultiCheck = TableName.Contains(".");
                string ownerName = "";
                string pureName = "";
                TableName = TableName.Replace("\"", "");

                DataTable allTables;
                if (!isMultiCheck)
                {
                    pureName = TableName;
                    allTables = _oracleConnection.GetSchema(collectionName);
                }
                else
                {
                    pureName = TableName.Split('.')[1].Replace("\"", "");
                    ownerName = TableName.Split('.')[0].Replace("\"", "");
                    allTables = _oracleConnection.GetSchema(
                        collectionName,
                        new string[] { ownerName });
                }

                DataRow[] dr = allTables.Select(
                    collectionFieldName + " = '" + pureName + "'");

                // Select ignores case by default, so a single hit gives the stored spelling, e.g.
                // "emp" resolves to "EMP".
                if (dr.Length == 1)
                {
                    pureName = dr[0][collectionFieldName].ToString();
                    exist = true;
                }
                else if (dr.Length > 1)
                {
                    // Several hits are names differing only by case. A case-sensitive retry picks
                    // the exact one, and when that does not give exactly one row, the first
                    // case-insensitive hit wins. Either way the name counts as existing.
                    string resultPureName = dr[0][collectionFieldName].ToString();
                    allTables.CaseSensitive = true;
                    dr = allTables.Select(
                        collectionFieldName + " = '" + pureName + "'");
                    if (dr.Length == 1)
                    {
                        pureName = dr[0][collectionFieldName].ToString();
                    }
                    else
                    {
                        pureName = resultPureName;
                    }
                    exist = true;
                }
                else
                {
                    exist = false;
                }

                // Example: TableName "\"hr\".emp" becomes hr.emp, with owner "hr" and name "emp".
                // If "EMP" is found, TableName becomes "\"hr\".\"EMP\"", keeping the owner as
                // typed.
                if (exist)
                {
                    if (isMultiCheck)
                    {
                        TableName = string.Format("\"{0}\".\"{1}\"",
                            ownerName,
                            pureName);
                    }
                    else
                    {
                        TableName = pureName;
                    }
                }
            }
            catch
            {
                exist = false;
            }
            return exist;
        }

        private int InitializeTablesViews()
        {
            return InitializeTablesViews(false);
        }

        /// <summary>
        /// forceload bypasses the cache; the only caller here passes false.
        /// </summary>
        private int InitializeTablesViews(bool forceload)
        {
            try
            {
                if (_tableViews != null && !forceload)
                {
                    return _tableViews.Length;
                }
                _tableViews = GetTablesViews();
            }
            catch (Exception ex) { throw ex; }
            if (_tableViews != null)
                return _tableViews.Length;
            else
                return 0;
        }

        /// <summary>
        /// Lists the current user's own tables and views through the shared connection, sorted by
        /// type (TABLE before VIEW) and then by name. It returns null rather than an empty array
        /// when there are none, and query errors propagate.
        /// </summary>
        private DataRow[] GetTablesViews()
        {
            DataRow[] resRow = null;
            DataTable resTbl = new DataTable();
            string sqlQuery = " SELECT OBJECT_NAME, " +
                          "        OBJECT_TYPE   FROM USER_OBJECTS   WHERE (OBJECT_NAME IN " +
                          "        (SELECT t.TABLE_NAME FROM USER_TABLES t) OR " +
                          "        OBJECT_NAME IN " +
                          "        (SELECT v.VIEW_NAME FROM USER_VIEWS v))  AND OBJECT_TYPE IN ('TABLE','VIEW')  " +
                          "ORDER BY OBJECT_TYPE, OBJECT_NAME ";

            OracleCommand cmd = new OracleCommand();
            cmd.Connection = _oracleConnection;
            cmd.CommandText = sqlQuery;

            OracleDataAdapter da = new OracleDataAdapter(cmd);
            da.Fill(resTbl);
            if (resTbl.Rows.Count > 0)
            {
                resRow = new DataRow[resTbl.Rows.Count];
                resTbl.Rows.CopyTo(resRow, 0);
            }
            da.Dispose();
            return resRow;
        }

        /// <summary>
        /// Clears dt and adds one untyped column per field of db, in field order.
        /// </summary>
        private void CreateColumns(ref DataTable dt, CscSQLDataTable db)
        {
            dt.Columns.Clear();
            DataColumn dc;
            string columnname;
            for (int i = 0; i < db.FieldCount(); i++)
            {
                columnname = db.FieldByIndex(i).FieldName;
                dc = dt.Columns.Add(columnname);
            }

        }

        /// <summary>
        /// Copies the current row's fields into an array by ordinal.
        /// </summary>
        private object[] GetRowValues(ref OracleDataReader dr)
        {
            object[] r = new object[dr.FieldCount];
            for (int i = 0; dr.FieldCount > i; i++)
            {
                try
                {
                    r[i] = dr[i];
                }
                catch (Exception ex) { throw ex; }
            }
            return r;

        }

        /// <summary>
        /// Reads V$INSTANCE through the shared connection; any failure, including a connection not
        /// yet opened, gives null rather than an exception.
        /// </summary>
        public System.Data.DataTable GetServerList()
        {
            try
            {
                DataTable resTbl = new DataTable();
                string sqlQuery = "SELECT * FROM V$INSTANCE";
                OracleCommand cmd = new OracleCommand();
                cmd.Connection = _oracleConnection;
                cmd.CommandText = sqlQuery;

                OracleDataAdapter da = new OracleDataAdapter(cmd);
                da.Fill(resTbl);
                return resTbl;
            }
            catch
            { return null; }
        }

        /// <summary>
        /// Opens its own connection from the ConnectionString parameter, which hides the property,
        /// and returns every NAME row from V$DATABASE. Errors propagate, and the finally block
        /// closes the reader and disposes this connection either way. The shared connection is
        /// untouched.
        /// </summary>
        public List<string>GetDatabaseCatalog(string ConnectionString)
        {
            List<string> catalogList = new List<string>();
            OracleConnection conn = new OracleConnection(ConnectionString);
            OracleDataReader reader = null;
            string _query = "SELECT NAME FROM V$DATABASE";
            try
            {
                conn.Open();
                OracleCommand cmd = new OracleCommand()
                {
                    Connection = conn,
                    CommandText = _query
                };
                reader = cmd.ExecuteReader();
                while (reader.Read())
                {
                    catalogList.Add(reader.GetString(0));
                }
                return catalogList;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                try
                {
                    if (reader != null)
                    {
                        reader.Close();
                    }
                }
                catch { }
                conn.Dispose();
            }
        }
        public string GetLastError()
        {
            return _lastError;
        }

        /// <summary>
        /// _lastError is cleared first, so a successful refresh leaves it empty. Closing nulls the
        /// shared connection, which forces OpenConnection to build a new one and drop the cache.
        /// </summary>
        public bool RefreshConnection()
        {
            try
            {
                _lastError = string.Empty;
                CloseConnection();
                OpenConnection();
                return true;
            }
            catch(Exception ex) 
            {
                _lastError = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// catalog is ignored, and the connection timeout is fixed at 30 seconds. The result also
        /// becomes ConnectionString without being opened, and any builder error returns an empty
        /// string.
        /// </summary>
        public string BuildConnStr(string servername, string catalog, string username, string password)
        {

            OracleConnectionStringBuilder osb = new OracleConnectionStringBuilder();
            try
            {

                osb.DataSource = servername;
                osb.UserID = username;
                osb.Password = password;
                osb.ConnectionTimeout = 30;

                string _connStr = osb.ConnectionString;
                ConnectionString = _connStr;
                return _connStr;
            }
            catch { return string.Empty; }
            
        }

        /// <summary>
        /// catalog is never assigned here, so the caller's value is kept.
        /// </summary>
        public bool ParseConnStr(string connectionstring, ref string servername, ref string catalog, ref int authtype, ref string username, ref string password)
        {
            OracleConnectionStringBuilder connStr 
                = new OracleConnectionStringBuilder();
            try
            {
                connStr.ConnectionString = connectionstring;
                servername = connStr.DataSource;
                username = connStr.UserID;
                password = connStr.Password;
                // A user name gives SQL auth; none, or "/" (the operating system account), gives
                // Windows auth.
                if (connStr.UserID.Length > 0 && connStr.UserID != "/")
                {
                    authtype = (int)authTyp.eSQLAuth;
                }
                else
                {
                    authtype = (int)authTyp.eWinAuth;
                }
                return true;
            }
            catch
            { return false; }
        }

        /// <summary>
        /// None of the three parameters is used. The query runs on the shared connection, and any
        /// failure gives null.
        /// </summary>
        public System.Data.DataTable GetCatalogList(string servername, string username, string password)
        {
            try
            {
                DataTable resTbl = new DataTable();
                string sqlQuery = "SELECT NAME FROM V$DATABASE";
                OracleCommand cmd = new OracleCommand()
                {
                    Connection = _oracleConnection,
                    CommandText = sqlQuery
                };

                OracleDataAdapter da = new OracleDataAdapter(cmd);
                da.Fill(resTbl);
                da.Dispose();
                return resTbl;
            }
            catch
            {
                return null;
            }
        }

        /// <summary>
        /// True only when a shared connection exists and both strings match as builder text once
        /// Password is blanked on each. A null connection or a parse failure gives false, so
        /// OpenConnection rebuilds.
        /// </summary>
        private bool isEqualConnectionString(string connString)
        {
            if (_oracleConnection == null)
            {
                return false;
            }

            try
            {
                OracleConnectionStringBuilder csb = new OracleConnectionStringBuilder(connString);
                OracleConnectionStringBuilder currentCsb = new OracleConnectionStringBuilder(_oracleConnection.ConnectionString);
                csb.Password = string.Empty;
                currentCsb.Password = string.Empty;
                return csb.ToString().Equals(currentCsb.ToString());
            }
            catch { return false; }
        }

        /// <summary>
        /// Returns an empty list without querying; GetDatabaseCatalog above is the method that
        /// reads V$DATABASE.
        /// </summary>
        public List<string> GetDatabseCatalog(string ConnectionString)
        {
            return new List<string>();
        }

        #endregion "Private Functions"
    }

}
