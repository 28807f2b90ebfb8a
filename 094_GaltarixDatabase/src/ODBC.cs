/*
 * Implements the Idb contract for ODBC data sources through System.Data.Odbc. One static
 * OdbcConnection is shared by every instance. OpenConnection reuses it while the connection string
 * matches apart from the password; otherwise it replaces the connection and drops this instance's
 * cached table and view list. Schema lookups (name checks and the table and view list) go through
 * that shared connection, while getQueryData hands ConnectionString and TableName to a
 * CscSQLDataTable. The connection-string helpers only parse strings with
 * OdbcConnectionStringBuilder, except that BuildConnStr also stores its result in
 * ConnectionString.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Odbc;
using System.Linq;
using Microsoft.Win32;
using Galtarix.Cascade.Project;

namespace Galtarix.Database
{
    /// <summary>
    /// ConnectionString must be set, through a constructor, the property or BuildConnStr, before
    /// any schema method opens the shared connection.
    /// </summary>
    public class ODBC: Idb
    {
        /// <summary>
        /// Static, so all ODBC instances share and replace the same connection; an instance with a
        /// different connection string closes and disposes the one another instance opened.
        /// </summary>
        static OdbcConnection _odbcConnection = null;
        /// <summary>
        /// Cached schema rows with base tables first and then views, each sorted by name; null
        /// until loaded and again after the connection is replaced.
        /// </summary>
        DataRow[] _tablesViews = null;
        /// <summary>
        /// Message of the last failure caught by checkConnection or RefreshConnection, read through
        /// GetLastError.
        /// </summary>
        string _lastError;

        public string ConnectionString { get; set; }

        public string TableName { get; set; }

        #region "Constructor"
        public ODBC()
        { }

        /// <summary>
        /// ConnectionString is still null here, so only a null ConnStr skips opening; otherwise the
        /// connection opens at once and its errors propagate out of the constructor.
        /// </summary>
        public ODBC(string ConnStr)
        {
            if (ConnectionString != ConnStr)
            {
                ConnectionString = ConnStr;
                OpenConnection();
            }
        }

        /// <summary>
        /// Same as the single-argument form; with both arguments null nothing is opened.
        /// </summary>
        public ODBC(string ConnStr, string TblName)
        {
            if (ConnectionString != ConnStr || TableName != TblName)
            {
                ConnectionString = ConnStr;
                TableName = TblName;
                OpenConnection();
            }
        }
        #endregion "Constructor"

        #region "Public Functions"
        /// <summary>
        /// Reports failure as false instead of throwing and keeps the reason for GetLastError.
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
        /// A name counts when it is a table or, failing that, a view; a match may rewrite TableName
        /// to the spelling stored in the schema. Any connection error gives false.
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

                return isExist;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Loads the cache when it is not loaded yet and returns how many tables and views it
        /// holds; that count bounds the index passed to getTablesViews.
        /// </summary>
        public int initTablesViews()
        {
            try
            {
                OpenConnection();
                InitializeTablesViews();
            }
            catch (Exception ex) { throw ex; }

            if (_tablesViews != null)
                return _tablesViews.Length;
            else
                return 0;
        }

        /// <summary>
        /// index follows the cache order, tables before views; an index outside 0 to count-1
        /// throws.
        /// </summary>
        public void getTablesViews(int index, ref string name)
        {
            try
            {
                OpenConnection();
                if (_tablesViews == null)
                {
                    InitializeTablesViews();
                }
                name = getTablesViewsNames(_tablesViews[index]);
            }
            catch (Exception ex) { throw ex; }
        }

        /// <summary>
        /// Columns come from the fields CscSQLDataTable reports for TableName; rows are then read
        /// after AddSelectTop(maxRecords). The shared connection is not used here, only
        /// ConnectionString.
        /// </summary>
        public System.Data.DataTable getQueryData(int maxRecords)
        {
            CscSQLDataTable db = new CscSQLDataTable();
            DataTable dt = new DataTable();
            try
            {
                db.ConnectionType = CscSQLCNType.CscSQLCNTypeODBC;
                db.ConnectionString = ConnectionString;
                db.TableName = TableName;

                CreateColumns(ref dt, db);

                CscSQLQuery sqlQuery = db.CreateQuery();
                sqlQuery.AddSelectTop(maxRecords);

                CscSQLRecordset sqlRs = sqlQuery.ExecuteQuery();
                // Each column added by CreateColumns is looked up in the row by the same name, so
                // the column set and the query's fields have to line up.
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
            catch (Exception ex) { throw ex; }
            return dt;
        }
        #endregion "Public Functions"

        #region "Connection Functions"

        public CnTyp ConnectionType
        {
            get
            {
                return CnTyp.eCTODBC;
            }
        }

        /// <summary>
        /// Returns the Pwd value, or an empty string when the string cannot be parsed or has no Pwd
        /// key.
        /// </summary>
        public string GetPwdFormCnString(string cnString)
        {
            OdbcConnectionStringBuilder odbcConnStr
                = new OdbcConnectionStringBuilder();
            try
            {
                odbcConnStr.ConnectionString = cnString;
            }
            catch
            {
                odbcConnStr.ConnectionString = string.Empty;
            }

            if (odbcConnStr.ContainsKey("Pwd"))
            {
                return odbcConnStr["Pwd"].ToString();
            }
            return string.Empty;
        }

        /// <summary>
        /// An empty string counts as valid. Any other string must parse and name a DSN, so a string
        /// with only a Driver keyword is rejected.
        /// </summary>
        public bool IsCnStringValid(string cnString)
        {
            OdbcConnectionStringBuilder odbcConnStr
                = new OdbcConnectionStringBuilder();
            bool valid = false;
            try
            {
                if (cnString == string.Empty)
                {
                    return true;
                }

                odbcConnStr.ConnectionString = cnString;

                if (odbcConnStr.Dsn != string.Empty)
                {
                    valid = true;
                }
            }
            catch
            {
                valid = false;
            }
            return valid;
        }

        /// <summary>
        /// Masks the password with one asterisk per character, e.g. Pwd=abc becomes Pwd=***, and
        /// returns the builder's rewrite of the whole string; an unparseable string comes back
        /// unchanged.
        /// </summary>
        public string HidePwdInCnString(string cnString)
        {
            OdbcConnectionStringBuilder odbcConnStr
                = new OdbcConnectionStringBuilder();
            try
            {
                odbcConnStr.ConnectionString = cnString;
            }
            catch
            {
                return cnString;
            }

            string pwdVal;
            if (odbcConnStr.ContainsKey("Pwd"))
            {
                pwdVal = odbcConnStr["Pwd"].ToString();
                // char.Parse("*") yields the single '*' character used as the fill.
                pwdVal = new string(char.Parse("*"), pwdVal.Length);
                odbcConnStr["Pwd"] = pwdVal;
            }
            return odbcConnStr.ConnectionString;
        }

        /// <summary>
        /// Only an existing Pwd is replaced; a string without one gets no password added, and an
        /// unparseable string yields an empty string.
        /// </summary>
        public string ReplacePwdInCnString(string cnString, string newPwd)
        {
            OdbcConnectionStringBuilder odbcConnStr 
                = new OdbcConnectionStringBuilder();
            try
            {
                odbcConnStr.ConnectionString = cnString;
            }
            catch
            {
                odbcConnStr.ConnectionString = string.Empty;
            }

            if (odbcConnStr.ContainsKey("Pwd"))
            {
                odbcConnStr["Pwd"] = newPwd;
            }
            return odbcConnStr.ConnectionString;
        }
        #endregion "Connection Functions"

        #region "Private Functions"
        /// <summary>
        /// The shared connection is rebuilt only when the connection string differs apart from the
        /// password, so changing just the password keeps the old connection. An equal but closed
        /// connection is simply reopened.
        /// </summary>
        private void OpenConnection()
        {
            try
            {
                if (!isEqualConnectionString(ConnectionString))
                {
                    // CloseConnection only acts on an open connection, so the Dispose below covers
                    // a connection that exists but is closed.
                    CloseConnection();
                    if (_odbcConnection != null)
                    {
                        _odbcConnection.Dispose();
                    }
                    _odbcConnection = new OdbcConnection(ConnectionString);
                    // The cached list came from the old connection and has to be reloaded.
                    _tablesViews = null;
                }
                if (_odbcConnection.State != ConnectionState.Open)
                {
                    _odbcConnection.Open();
                }
            }
            catch (Exception ex) { throw ex; }
        }

        /// <summary>
        /// Static, so it closes the connection for every instance; a null or not-open connection is
        /// left as it is. After closing, the field is null, so the next OpenConnection builds a new
        /// one.
        /// </summary>
        public static void CloseConnection()
        {
            if (_odbcConnection == null)
            {
                return;
            }
            else
            {
                if (_odbcConnection.State != ConnectionState.Open)
                {
                    return;
                }

                try
                {
                    _odbcConnection.Close();
                    _odbcConnection.Dispose();
                    _odbcConnection = null;

                }
                catch (Exception ex) { throw ex; }
            }
        }

        private bool CheckViewName()
        {
            return CheckNameExist("VIEW", "Views");
        }

        private bool CheckTableName()
        {
            return CheckNameExist("TABLE", "Tables");
        }

        /// <summary>
        /// Looks up TableName in the schema collection NAME, restricted to the connection's
        /// database and filtered on TABLE_TYPE equal to TYPE; with an Oracle driver TABLE_SCHEM
        /// must also equal the database name.
        /// </summary>
        private bool CheckNameExist(string TYPE, string NAME)
        {
            string[] param ={ _odbcConnection.Database, null, null };

            try
            {
                DataTable dataSource = _odbcConnection.GetSchema(NAME, param);
                DataRow[] rows;

                if (_odbcConnection.Driver.StartsWith("Oracle"))
                {
                    rows = dataSource.Select("TABLE_NAME = '" + TableName
                        + "' and TABLE_TYPE = '" + TYPE
                        + "' and TABLE_SCHEM = '" + _odbcConnection.Database + "'");
                }
                else
                {
                    rows = dataSource.Select("TABLE_NAME = '" + TableName
                        + "' and TABLE_TYPE ='" + TYPE + "'");
                }

                // DataTable.Select ignores case by default, so a single hit adopts the stored
                // spelling, e.g. "orders" becomes "ORDERS".
                if (rows.Length == 1)
                {
                    TableName = rows[0]["TABLE_NAME"].ToString();
                    return true;
                }
                else if (rows.Length > 1)
                {
                    // Several hits are names differing only by case, such as "Orders" and
                    // "ORDERS"; a case-sensitive retry must then match exactly one, and TableName
                    // stays as typed.
                    dataSource.CaseSensitive = true;
                    if (_odbcConnection.Driver.StartsWith("Oracle"))
                    {
                        rows = dataSource.Select("TABLE_NAME = '" + TableName
                            + "' and TABLE_TYPE = '" + TYPE
                            + "' and TABLE_SCHEM = '" + _odbcConnection.Database + "'");
                    }
                    else
                    {
                        rows = dataSource.Select("TABLE_NAME = '" + TableName
                            + "' and TABLE_TYPE ='" + TYPE + "'");
                    }

                    if (rows.Length == 1)
                    {
                        return true;
                    }
                    return false;
                }
                else
                {
                    return false;
                }
            }
            catch
            {
                return false;
            }            
        }

        private int InitializeTablesViews()
        {
            return InitializeTablesViews(false);
        }

        /// <summary>
        /// forceload bypasses the cache; the callers here reach this through the parameterless
        /// overload with false.
        /// </summary>
        private int InitializeTablesViews(bool forceload)
        {
            try
            {
                if (_tablesViews != null && !forceload)
                {
                    return _tablesViews.Length;
                }

                // GetSchema is called without restrictions here, so the lists are not limited to
                // the connection's database as in CheckNameExist.
                DataRow[] tables = _odbcConnection.GetSchema("Tables")
                    .Select("TABLE_TYPE = 'TABLE'", "TABLE_NAME ASC");
                DataRow[] udtViews = _odbcConnection.GetSchema("Views")
                    .Select("TABLE_TYPE = 'VIEW'", "TABLE_NAME ASC");

                DataRow[] views = null;
                DataRow[] Procs = null;

                // If the driver cannot return a Procedures collection, the error is ignored and
                // every view is kept.
                try
                {
                    Procs = _odbcConnection.GetSchema("Procedures").Select();
                }catch{}

                if (Procs != null && Procs.Length > 0)
                {
                    // Drops each view whose name equals a procedure name, so such objects do not
                    // appear in the list.
                    views = (from v in udtViews where !(from rw in Procs where (
                                rw["PROCEDURE_NAME"].ToString()) == (v["TABLE_NAME"].ToString()) select v).Any() select v).ToArray();
                }
                else
                {
                    views = (from v in udtViews  select v).ToArray();
                }

                // Tables go first and views follow, which fixes the order getTablesViews indexes
                // into.
                _tablesViews = new DataRow[tables.Length + views.Count()];
                tables.CopyTo(_tablesViews, 0);
                views.CopyTo(_tablesViews, tables.Length);
                tables = null;
                views = null;
                Procs = null;
                return _tablesViews.Length;
            }
            catch (Exception ex) { throw new Exception(ex.Message); }
        }

        private string getTablesViewsNames(DataRow columnRow)
        {
            return columnRow["TABLE_NAME"].ToString();
        }

        /// <summary>
        /// Clears dt and adds one untyped column per field of db, named by FieldName, in field
        /// order.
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
        /// Copies each field of the reader's current row into an array in ordinal order.
        /// </summary>
        private object[] GetRowValues(ref OdbcDataReader dr)
        {
            object[] r = new object[dr.FieldCount];
            for (int i = 0; dr.FieldCount > i; i++)
            {
                r[i] = dr[i];
            }
            return r;

        }

        /// <summary>
        /// Collects DSN names, the value names under the ODBC Data Sources key, machine-wide first
        /// and then per user, into one string column named DNSname. A DSN defined in both places
        /// appears twice. A missing key or a read failure skips that hive, so the table may be
        /// empty.
        /// </summary>
        public System.Data.DataTable GetServerList()
        {
            RegistryKey rk;
            DataTable dt = new DataTable();
            DataColumn dc = new DataColumn();
            dc.DataType = System.Type.GetType("System.String");
            dc.ColumnName = "DNSname";
            dc.AutoIncrement = false;
            dc.Caption = "DNSname";
            dc.ReadOnly = false;
            dc.Unique = false;
            dt.Columns.Add(dc);
            DataRow dr;
            try
            {
                rk = Registry.LocalMachine.OpenSubKey("Software\\ODBC\\ODBC.INI\\ODBC Data Sources");
                if (rk.ValueCount > 0)
                  {
                    string[] sl = rk.GetValueNames();
                    foreach (string s in sl)
                    {
                        dr = dt.NewRow();
                        dr[0] = s;
                        dt.Rows.Add(dr);
                    }
                }

                rk.Close();
            }
            catch { }

            try
            {
                rk = Registry.CurrentUser.OpenSubKey("Software\\ODBC\\ODBC.INI\\ODBC Data Sources");
                if (rk.ValueCount > 0)
                {
                    string[] sl = rk.GetValueNames();
                    foreach (string s in sl)
                    {
                        dr = dt.NewRow();
                        dr[0] = s;
                        dt.Rows.Add(dr);
                    }
                }
                rk.Close();

            }
            catch { }

            return dt;
        }

        /// <summary>
        /// Returns an empty list without querying.
        /// </summary>
        public List<string>GetDatabaseCatalog(string ConnectionString)
        {
            return new List<string>();
        }

        public string GetLastError()
        {
            return _lastError;
        }

        /// <summary>
        /// Closing sets the shared connection to null, so OpenConnection builds a new one and
        /// clears the cache. Unlike checkConnection, _lastError is not cleared first, so an older
        /// message remains after success.
        /// </summary>
        public bool RefreshConnection()
        {
            try
            {
                CloseConnection();
                OpenConnection();
                return true;
            }
            catch (Exception ex)
            {
                _lastError = ex.Message;
                return false;
            }
            
        }

        /// <summary>
        /// NotNeeded is ignored. Uid and Pwd are written only when uID is non-empty, so a password
        /// given without a user is dropped. The result also becomes ConnectionString, but nothing
        /// is opened.
        /// </summary>
        public string BuildConnStr(string DS, string NotNeeded, string uID, string PWD)
        {
            OdbcConnectionStringBuilder osb = new OdbcConnectionStringBuilder();
            osb.Dsn = DS;
            if (uID != string.Empty)
            {
                osb["Uid"] = uID;
                osb["Pwd"] = PWD;
            }

            string _connStr = osb.ConnectionString;
            ConnectionString = _connStr;
            return _connStr;
        }

        /// <summary>
        /// Obsoletecatalog and ObsoleteAuth are always reset to empty and -1, even when parsing
        /// fails. On failure DS, uID and PWD keep their prior values. A missing Uid or Pwd yields
        /// an empty string.
        /// </summary>
        public bool ParseConnStr(string connectionstring, ref string DS, ref string Obsoletecatalog, ref int ObsoleteAuth, ref string uID, ref string PWD)
        {
            OdbcConnectionStringBuilder connStr 
                = new OdbcConnectionStringBuilder();
            Obsoletecatalog = string.Empty;
            ObsoleteAuth = -1;
            try
            {
                connStr.ConnectionString = connectionstring;
                DS = connStr.Dsn;

                if (connStr.ContainsKey("Uid"))
                {
                    uID = connStr["Uid"].ToString();
                }
                else
                {
                    uID = string.Empty;
                }

                if (connStr.ContainsKey("Pwd"))
                {
                    PWD = connStr["Pwd"].ToString();
                }
                else
                {
                    PWD = string.Empty;
                }
                return true;
            }
            catch
            { return false; }

        }

        /// <summary>
        /// True only when a shared connection exists and both strings parse to the same text once
        /// any pwd key is removed. A null connection or a parse failure gives false, which makes
        /// OpenConnection rebuild.
        /// </summary>
        private bool isEqualConnectionString(string currentConnString)
        {
            if (_odbcConnection == null)
            {
                return false;
            }

            try
            {
                OdbcConnectionStringBuilder csb = new OdbcConnectionStringBuilder(currentConnString);
                OdbcConnectionStringBuilder currentCsb = new OdbcConnectionStringBuilder(_odbcConnection.ConnectionString);

                if (csb.ContainsKey("pwd"))
                {
                    csb.Remove("pwd");
                }

                if (currentCsb.ContainsKey("pwd"))
                {
                    currentCsb.Remove("pwd");
                }


                return csb.ToString().Equals(currentCsb.ToString());
            }
            catch { return false; }
        }
        #endregion "Private Functions"
    }

}
