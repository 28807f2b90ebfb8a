/*
 * Wraps a SQL Server connection for a database wizard. It builds, parses and masks connection
 * strings, lists servers and catalogs, and lists the tables and views of a database. It also
 * checks that TableName names a table, view or synonym, and reads the top rows of that table into
 * a DataTable. All instances share one static SqlConnection. OpenConnection replaces that
 * connection and clears the cached table/view list whenever ConnectionString differs from the open
 * one apart from the password. Failures in checkConnection and RefreshConnection are kept as text
 * for GetLastError instead of being thrown.
 */
namespace Galtarix.Database
{
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Data.Sql;
    using System.Data.SqlClient;
    using System.Windows.Forms;
    using Galtarix.Cascade.Project;

    public class MSsql : Idb
    {
        #region Private variables
        /// <summary>
        /// Static, so one connection is shared by every instance; an instance with a different
        /// connection string replaces it the next time it calls OpenConnection.
        /// </summary>
        private static SqlConnection _sqlConnection = null;
        /// <summary>
        /// Rows of the Tables schema limited to base tables and views, sorted by type then name.
        /// Null means not loaded yet, and OpenConnection resets it to null when it swaps
        /// connections.
        /// </summary>
        private DataRow[] _tableViews;
        /// <summary>
        /// Message of the last failure in checkConnection or RefreshConnection. It is empty after a
        /// success and null before either has run.
        /// </summary>
        private string _lastError;
        #endregion

        #region Public properties
        public string ConnectionString { get; set; }
        public string TableName { get; set; }
        #endregion

        #region CTOR
        public MSsql() 
		{        
		}

        /// <summary>
        /// ConnectionString is still null here, so the branch runs for any non-null ConnStr and
        /// opens the shared connection at once. A failure to open propagates out of the
        /// constructor.
        /// </summary>
        public MSsql(string ConnStr)
        {
            if (ConnectionString != ConnStr)
            {
                ConnectionString = ConnStr;
                OpenConnection();
            }
        }

        /// <summary>
        /// Like the one-argument form but also sets TableName; the shared connection is opened
        /// immediately and open failures are thrown.
        /// </summary>
        public MSsql(string ConnStr, string TblName)
        {
            if (ConnectionString != ConnStr || TableName != TblName)
            {
                ConnectionString = ConnStr;
                TableName = TblName;
                OpenConnection();
            }
        }
        #endregion

        #region Public methodes

        /// <summary>
        /// Returns true when the shared connection for ConnectionString is already open or can be
        /// opened. On failure it returns false and keeps the exception message for GetLastError.
        /// </summary>
        public bool checkConnection()
        {
            try
            {
                _lastError = String.Empty;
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
        /// Accepts TableName as a base table, then a view, then a synonym, stopping at the first
        /// match. Any exception, including a failed open, yields false. A table or view match may
        /// rewrite TableName to the spelling stored in the database.
        /// </summary>
        public bool checkTableName()
        {
            try
            {
                OpenConnection();
                bool isValid = CheckTableName();
                if (!isValid)
                    isValid = CheckViewName();
                if (!isValid)
                    isValid = CheckSynonyms();
                return isValid;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Loads the table/view list if it is not cached and returns its count. Callers use that
        /// count as the exclusive upper bound for getTablesViews indexes.
        /// </summary>
        public int initTablesViews()
        {
            try
            {
                OpenConnection();
                InitializeTablesViews();
            }
            catch (Exception ex)
            {
                throw ex;
            }
            if (_tableViews != null)
                return _tableViews.Length;
            else
                return 0;
        }

        /// <summary>
        /// Returns through name the display name of entry index in the cached list, loading the
        /// list first if needed. An index outside 0 to count-1 throws.
        /// </summary>
        public void getTablesViews(int index, ref String name)
        {
            try
            {
                OpenConnection();

                if (_tableViews == null)
                {
                    InitializeTablesViews();
                }

                name = getTablesViewsNames(_tableViews[index]);
            }
            catch (Exception oException)
            {
                throw oException;
            }
        }

        /// <summary>
        /// Builds one column per field that CscSQLDataTable reports for TableName, then fills rows
        /// from a query limited to maxRecords, copying each cell by column name. It does not call
        /// OpenConnection; the query runs through the CscSQL objects set up with ConnectionString.
        /// </summary>
        public DataTable getQueryData(int maxRecords)
        {
            CscSQLDataTable adoInfo = new CscSQLDataTable();
            CscSQLQuery m_Query;
            CscSQLRecordset m_Rs;
            DataTable dt = new DataTable();
            try
            {
                adoInfo.ConnectionType = CscSQLCNType.cnSQL;
                adoInfo.ConnectionString = ConnectionString;
                adoInfo.TableName = TableName;
                // Columns are added by name only, so each has the default string type.
                CreateColumns(ref dt, adoInfo);

                m_Query = adoInfo.CreateQuery();
                m_Query.AddSelectTop(maxRecords);
                m_Rs = m_Query.ExecuteQuery();
                //loop to fill the datatable
                for (int i = 0; i < m_Rs.RecordCount; i++)
                {
                    DataRow RowG = dt.Rows.Add();
                    CscSQLRow rw = m_Rs.RowByIndex(i);
                    foreach (DataColumn col in RowG.Table.Columns)
                    {
                        RowG[col.ColumnName] = rw.CellByName(col.ColumnName).Value;
                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return dt;
        }

        public CnTyp ConnectionType
        {
            get
            {
                return CnTyp.eCTSQL;
            }
        }

        /// <summary>
        /// Returns the Password key of cnString. If the string cannot be parsed, the builder is
        /// reset to empty and an empty string is returned.
        /// </summary>
        public string GetPwdFormCnString(string cnString)
        {
            SqlConnectionStringBuilder oCNStrBuilder = new SqlConnectionStringBuilder();
            try
            {
                oCNStrBuilder.ConnectionString = cnString;
            }
            catch
            {
                oCNStrBuilder.ConnectionString = String.Empty;
            }
            return oCNStrBuilder.Password;
        }

        /// <summary>
        /// Only checks that SqlConnectionStringBuilder accepts the syntax and keywords; no server
        /// is contacted.
        /// </summary>
        public bool IsCnStringValid(string cnString)
        {
            SqlConnectionStringBuilder oCNStrBuilder = new SqlConnectionStringBuilder();
            bool isvalid = false;
            try
            {
                oCNStrBuilder.ConnectionString = cnString;
                isvalid = true;
            }
            catch
            {
                isvalid = false;
            }
            return isvalid;
        }

        /// <summary>
        /// Replace en hide password with ***
        /// </summary>
        /// <param name="cnString">input connectionstring</param>
        /// <returns></returns>
        public string HidePwdInCnString(string cnString)
        {
            string Pwd = String.Empty;
            SqlConnectionStringBuilder oCNStrBuilder = new SqlConnectionStringBuilder();
            try
            {
                oCNStrBuilder.ConnectionString = cnString;
            }
            catch
            {
                // Unparseable input is returned unchanged.
                return cnString;
            }

            Pwd = oCNStrBuilder.Password;
            if (Pwd != String.Empty)
            {
                // Masks with as many asterisks as the password has characters, so "secret" becomes
                // "******". The returned string is the builder's normalized form, so keyword
                // spelling and order can differ from the input.
                Pwd = new string(Char.Parse("*"), Pwd.Length);
                oCNStrBuilder.Password = Pwd;
            }
            return oCNStrBuilder.ConnectionString;

        }

        /// <summary>
        /// Replace password in connectionstring. If original connectionstring does not have a password then do nothing.
        /// </summary>
        /// <param name="cnString"></param>
        /// <param name="newPwd"></param>
        /// <returns></returns>
        public string ReplacePwdInCnString(string cnString, string newPwd)
        {
            SqlConnectionStringBuilder oCNStrBuilder = new SqlConnectionStringBuilder();
            try
            {
                oCNStrBuilder.ConnectionString = cnString;
            }
            catch
            {
                // After a parse failure the builder is empty, no password is found, and an empty
                // string is returned.
                oCNStrBuilder.ConnectionString = String.Empty;
            }
            if (oCNStrBuilder.Password != String.Empty)
            {
                oCNStrBuilder.Password = newPwd;
            }
            return oCNStrBuilder.ConnectionString;
        }

        #endregion

        #region Private methodes

        private void OpenConnection()
        {
            try
            {
                // The comparison ignores passwords. When the strings differ, the old connection is
                // closed if open and a new one is created for this instance's ConnectionString.
                // The table/view cache is dropped because it described the old database.
                if (!isEqualConnectionString(this.ConnectionString))
                {
                    CloseConnection();
                    _sqlConnection = new SqlConnection(ConnectionString);
                    _tableViews = null;
                }
                //open connection
                if (_sqlConnection.State != ConnectionState.Open)
                {
                    _sqlConnection.Open();
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Closes, disposes and clears the shared connection only when it is open; a connection in
        /// any other state is left as it is. Being static, it affects every instance.
        /// </summary>
        public static void CloseConnection()
        {
            if (_sqlConnection == null)
                return;
            if (_sqlConnection.State != ConnectionState.Open)
                return;
            try
            {
                _sqlConnection.Close();
                _sqlConnection.Dispose();
                _sqlConnection = null;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        private bool CheckViewName()
        {
            return CheckNameExist("VIEW");
        }

        private bool CheckTableName()
        {
            return CheckNameExist("BASE TABLE");
        }

        /// <summary>
        /// True when TableName is a synonym in the current database. When no synonym matches,
        /// ExecuteScalar returns null and the ToString call throws, which checkTableName turns into
        /// false.
        /// </summary>
        private bool CheckSynonyms()
        {
            bool isValid = false;
            SqlCommand cmd;
            
            string command = "SELECT base_object_name FROM sys.synonyms WHERE name=@name";
            cmd = _sqlConnection.CreateCommand();
            cmd.CommandText = command;
            cmd.Parameters.AddWithValue("@name", TableName ?? String.Empty);
            string TableRoot = cmd.ExecuteScalar().ToString();
            if (!string.IsNullOrEmpty(TableRoot))
                isValid = true;
            return isValid;
        }

        /// <summary>
        /// Resolves searchName to its synonym's base object name with square brackets removed, so
        /// [dbo].[Orders] becomes dbo.Orders. It runs on the connection passed in, not the shared
        /// one.
        /// </summary>
        private string CheckSynonyms(string searchName, SqlConnection sqlConnection)
        {
            string command = "SELECT base_object_name FROM sys.synonyms WHERE name=@name";
            SqlCommand cmd = sqlConnection.CreateCommand();
            cmd.CommandText = command;
            cmd.Parameters.AddWithValue("@name", searchName ?? String.Empty);
            string TableRoot = cmd.ExecuteScalar().ToString();
            return TableRoot.Replace("[", "").Replace("]", "");
        }

        private bool CheckNameExist(string TYPE)
        {
            // GetSchema restrictions for Tables are catalog, schema, table name and type, in that
            // order. Only catalog and type are set here; the name is matched afterwards in memory.
            string[] objectFilter = { _sqlConnection.Database, null,
                                    null, TYPE};

            string tablename = TableName;
            string schemaname = "";
            // A dotted name is split at the last dot: "Sales.Orders" searches table Orders in
            // schema Sales, and "a.b.c" searches table c in schema a.b.
            if (TableName.Contains("."))
            {
                tablename = TableName.Substring(TableName.LastIndexOf('.') + 1);
                schemaname = TableName.Substring(0, TableName.LastIndexOf('.'));
            }
            try
            {
                DataTable dbTables = _sqlConnection.GetSchema("Tables", objectFilter);
                string exp = "TABLE_NAME = '" + tablename + "'";
                if (schemaname.Length > 0)
                {
                    exp += " AND TABLE_SCHEMA = '" + schemaname + "'";
                }
                DataRow[] foundRows = dbTables.Select(exp);
                // Exactly one hit accepts the name and rewrites TableName with the stored
                // spelling, e.g. "sales.orders" becomes "Sales.Orders".
                if (foundRows.Length == 1)
                {
                    if (schemaname.Length > 0)
                    {
                        TableName = foundRows[0]["TABLE_SCHEMA"].ToString() + "." + foundRows[0]["TABLE_NAME"].ToString();
                    }
                    else
                    {
                        TableName = foundRows[0]["TABLE_NAME"].ToString();
                    }
                    return true;
                }
                else
                {
                    // Several hits can occur because DataTable.Select ignores case by default. A
                    // case-sensitive retry accepts the name only if one row remains, and TableName
                    // is not rewritten in that case.
                    if (foundRows.Length > 1)
                    {
                        //try case sensitive search
                        dbTables.CaseSensitive = true;
                        foundRows = dbTables.Select(exp);
                        if (foundRows.Length == 1)
                            return true;
                        else
                            return false;
                    }
                    else
                    {
                        return false;
                    }
                }
            }
            catch (Exception ex)
            {
                return false;
            }
        }

        private int InitializeTablesViews()
        {
            return InitializeTablesViews(false);
        }

        /// <summary>
        /// Reuses the cache unless forceload is set. The shared connection must already be open,
        /// which every caller ensures through OpenConnection. Sorting by TABLE_TYPE puts all 'BASE
        /// TABLE' rows before 'VIEW' rows, each group ordered by name.
        /// </summary>
        private int InitializeTablesViews(bool forceload)
        {
            try
            {
                if (_tableViews != null && !forceload) 
				{ 
					return _tableViews.Length; 
				}

                DataTable dt = _sqlConnection.GetSchema("Tables");
                _tableViews = dt.Select("TABLE_TYPE IN ('BASE TABLE', 'VIEW')", "TABLE_TYPE ASC, TABLE_NAME ASC");
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return _tableViews.Length;
        }

        /// <summary>
        /// The schema is compared to dbo ignoring case. Schema "Sales" with table "Orders" gives
        /// "Sales.Orders", while schema "DBO" gives just "Orders".
        /// </summary>
        private String getTablesViewsNames(DataRow columnRow)
        {
            string name = columnRow["TABLE_NAME"].ToString();
            string schema = columnRow["TABLE_SCHEMA"].ToString();
            if (!schema.ToUpper().Equals("DBO"))
            {
                name = schema + "." + name;
            }
            return name;
        }

        /// <summary>
        /// Create the columns al the datatable based on the passed on CscSQLDataTable. If there is already columns in this table, clear them first. Only headers are created.
        /// </summary>
        /// <param name="dt"></param>
        /// <param name="db">CscSQLDataTable</param>
        private void CreateColumns(ref DataTable dt, CscSQLDataTable db)
        {
            // Clearing first stops repeated calls from accumulating headers; the columns follow
            // the field order of db.
            dt.Columns.Clear();
            for (int i = 0; i < db.FieldCount(); i++)
            {
                dt.Columns.Add(db.FieldByIndex(i).FieldName);
            }
        }

        /// <summary>
        /// Copies every field of the reader's current row into an array in column order. Any
        /// failure reading a value is rethrown as sql2008customtypesex, without the original
        /// exception attached.
        /// </summary>
        private object[] GetRowValues(ref SqlDataReader dr)
        {
            object[] dataRow = new object[dr.FieldCount];
            for (int col = 0; dr.FieldCount > col; col++)
            {
                try
                {
                    dataRow[col] = dr[col];
                }
                catch
                {
                    throw new sql2008customtypesex();
                }
            }
            return dataRow;
        }

        #endregion

        #region sql2008customtypesex CTOR

        private class sql2008customtypesex : Exception
        {

            public sql2008customtypesex()
            {
            }
        }
        #endregion

        #region Extra methodes for connectionstring building

        /// <summary>
        /// Get the list of servers presented in our network
        /// </summary>
        /// <returns></returns>
        public DataTable GetServerList()
        {
            // Asks the network for visible SQL Server instances; any failure returns null rather
            // than throwing.
            SqlDataSourceEnumerator instance = SqlDataSourceEnumerator.Instance;
            try
            {
                DataTable dt = instance.GetDataSources();
                return dt;
            }
            catch
            {
                return null;
            }
        }

        /// <summary>
        /// Gets the list of databases on the server
        /// </summary>
        /// <param name="ConnectionString"></param>
        /// <returns></returns>
        public List<string> GetDatabaseCatalog(string ConnectionString)
        {
            // Uses its own connection, not the shared one, and this parameter hides the
            // ConnectionString property. sp_databases yields one row per database, with the name
            // in the first column.
            List<string> dbs = new List<string>();
            SqlConnection conn = new SqlConnection(ConnectionString);
            SqlDataReader rdr = null;
            try
            {
                conn.Open();
                SqlCommand cmd = new SqlCommand();
                cmd.Connection = conn;
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "sp_databases";
                rdr = cmd.ExecuteReader();
                while (rdr.Read())
                {
                    dbs.Add(rdr.GetString(0));
                }
                return dbs;
            }
            catch(Exception oExc)
            {
                throw oExc;
            }
            finally
            {
                // Runs even when the exception is rethrown. Errors while closing the reader are
                // ignored, so the connection is still disposed.
                try
                {
                    if (rdr != null)
                    {
                        rdr.Close();
                    }
                }
                catch {}
                conn.Dispose();
            }

        }
		
		public string GetLastError()
		{
			return _lastError;
		}

        public bool RefreshConnection()
        {
            try
            {
                // CloseConnection clears the shared connection when it is open, so OpenConnection
                // then builds a new one and empties the table/view cache.
                _lastError = String.Empty;
                  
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
        /// An empty catalog leaves Initial Catalog unset, and an empty username selects integrated
        /// security and ignores password. The timeout is fixed at 30 seconds. The result also
        /// becomes this instance's ConnectionString; a builder failure returns an empty string and
        /// leaves ConnectionString unchanged.
        /// </summary>
        public string BuildConnStr(string servername, string catalog, string username, string password)
        {
            SqlConnectionStringBuilder oCNStrBuilder = new SqlConnectionStringBuilder();
            string cnStr = String.Empty;
            try
            {
                oCNStrBuilder.DataSource = servername;
                oCNStrBuilder.ConnectTimeout = 30;
                if (catalog != string.Empty)
                {
                    oCNStrBuilder.InitialCatalog = catalog;
                }
                if (username != string.Empty)
                {
                    oCNStrBuilder.UserID = username;
                    oCNStrBuilder.Password = password;
                }
                else
                {
                    oCNStrBuilder.IntegratedSecurity = true;
                }
                cnStr = oCNStrBuilder.ConnectionString;
                this.ConnectionString = cnStr;
                return cnStr;   
            }
            catch
            {
                return String.Empty;
            }
        }

        /// <summary>
        /// authtype is 0 for integrated security and 1 otherwise. If the string cannot be parsed,
        /// it returns false and every ref value is left as it was.
        /// </summary>
        public bool ParseConnStr(string connectionstring, ref string servername, ref string catalog,
                               ref int authtype, ref string username, ref string password)
        {
            SqlConnectionStringBuilder oCNStrBuilder = new SqlConnectionStringBuilder();
            try
            {
                oCNStrBuilder.ConnectionString = connectionstring;
                servername = oCNStrBuilder.DataSource;
                catalog = oCNStrBuilder.InitialCatalog;
                username = oCNStrBuilder.UserID;
                password = oCNStrBuilder.Password;
                if (oCNStrBuilder.IntegratedSecurity)
                {
                    authtype = 0;
                }
                else
                {
                    authtype = 1;
                }
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Blanking both passwords makes strings that differ only in password count as equal, which
        /// also covers an opened SqlConnection no longer reporting its password. With no
        /// connection, or an unparseable string, it returns false, so OpenConnection builds a new
        /// connection.
        /// </summary>
        private bool isEqualConnectionString(string currentConnString)
        {
            if (_sqlConnection == null)
                return false;
            try
            {
                SqlConnectionStringBuilder csb = new SqlConnectionStringBuilder(currentConnString);
                SqlConnectionStringBuilder csbb = new SqlConnectionStringBuilder(_sqlConnection.ConnectionString);
                csb.Password = string.Empty;
                csbb.Password = string.Empty;
                return (csb.ToString() == csbb.ToString());
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Get the list of catalogdb's for the specifiek server
        /// </summary>
        /// <param name="servername"></param>
        /// <param name="username"></param>
        /// <param name="password"></param>
        /// <returns></returns>
        public DataTable GetCatalogList(string servername, string username, string password)
        {
            // Goes through BuildConnStr without a catalog, which also replaces this instance's
            // ConnectionString. It opens a separate connection and returns the Databases schema,
            // or null if opening or reading fails.
            string csstr = BuildConnStr(servername, "", username, password);
            SqlConnection conn = new SqlConnection(csstr);
            try
            {
                conn.Open();
                DataTable dt = conn.GetSchema("Databases");
                conn.Close();
                return dt;
            }
            catch
            {
                conn.Dispose();
                return null;
            }
        }
        #endregion
    }
}
