using System.Collections.Generic;
using System.Windows.Forms;
using Galtarix.Database.Forms;
using System.Data;

namespace Galtarix.Database
{
    /// <summary>
    /// Presents a user-friendly way to access database.
    /// </summary>
    public class DBGeneral : Idb
    {
        /// <summary>
        /// Null until the first call to init(), then replaced whenever ConnectionType no longer
        /// matches its own type.
        /// </summary>
        Idb DBDealer;

        /// <summary>
        /// The database connectionstring.
        /// </summary>
        /// <remarks>
        /// Available in version 4.0.0.1 and later.
        /// </remarks>
        public string ConnectionString { get; set; }
        /// <summary>
        /// Get the table name in the catalog.
        /// </summary>
        /// <remarks>
        /// Available in version 4.0.0.1 and later.
        /// </remarks>
        public string TableName { get; set; }
        /// <summary>
        /// Get the connection type used by the object such as MS, ODBC...
        /// </summary>
        /// <remarks>
        /// Available in version 4.0.0.1 and later.
        /// </remarks>
        public CnTyp ConnectionType { get; set; }

        /// <summary>
        /// Constructor with connection string, table name and connection type parameters.
        /// </summary>
        /// <param name="ConnStr">The connection string of target database.</param>
        /// <param name="TblName">The table name in the target catalog.</param>
        /// <param name="ConnType">The connection type.</param>
        /// <remarks>
        /// Available in version 4.0.0.1 and later.
        /// </remarks>
        public DBGeneral(string ConnStr, string TblName, CnTyp ConnType)
        {
            ConnectionString = ConnStr;
            TableName = TblName;
            ConnectionType = ConnType;
        }

        /// <summary>
        /// Constructor with connection string and connection type parameters.
        /// </summary>
        /// <param name="ConnStr">The connection string of target database.</param>
        /// <param name="ConnType">The connection type.</param>
        /// <remarks>
        /// Available in version 4.0.0.1 and later.
        /// </remarks>
        public DBGeneral(string ConnStr, CnTyp ConnType)
        {
            ConnectionString = ConnStr;
            ConnectionType = ConnType;
        }

        /// <summary>
        /// Constructor with connection type parameter.
        /// </summary>
        /// <param name="ConnType">The connection type.</param>
        /// <remarks>
        /// Available in version 4.0.0.1 and later.
        /// </remarks>
        public DBGeneral(CnTyp ConnType)
        {
            ConnectionType = ConnType;
        }

        /// <summary>
        /// Get the tables and views that are in the connecting database.
        /// </summary>
        /// <param name="ConnectionString">The connection string of target database.</param>
        /// <remarks>
        /// Available in version 4.0.0.1 and later.
        /// </remarks>
        public List<string> GetDatabaseCatalog(string ConnectionString)
        {
            // The parameter hides the ConnectionString property, but init() still pushes the
            // property onto the dealer before this call.
            init();
            return DBDealer.GetDatabaseCatalog(ConnectionString);
        }

        /// <summary>
        /// Verify that the connection is effective.
        /// </summary>
        /// <remarks>
        /// Available in version 4.0.0.1 and later.
        /// </remarks>
        public bool checkConnection()
        {
            init();
            return DBDealer.checkConnection();
        }

        /// <summary>
        /// Get the last error message.
        /// </summary>
        /// <remarks>
        /// Available in version 4.0.0.1 and later.
        /// </remarks>
        public string GetLastError()
        {
            // This does not call init(), so it needs another member to have created DBDealer
            // first; before that DBDealer is null.
            return DBDealer.GetLastError();
        }

        /// <summary>
        /// Verify that the specified table is real.
        /// </summary>
        /// <remarks>
        /// Available in version 4.0.0.1 and later.
        /// </remarks>
        public bool checkTableName()
        {
            init();
            bool ret = DBDealer.checkTableName();
            if (ret)
            {
                // The TableName is copied back only on success, so this object holds the name the
                // dealer kept; on failure the old value stays.
                TableName = DBDealer.TableName;
            }
            return ret;
        }

        /// <summary>
        /// Get the tables and views counts in the connecting database.
        /// </summary>
        /// <remarks>
        /// Available in version 4.0.0.1 and later.
        /// </remarks>
        public int initTablesViews()
        {
            init();
            return DBDealer.initTablesViews();
        }

        /// <summary>
        /// Get a name of the tables or views by taking an index number.
        /// </summary>
        /// <param name="row">The index of the query result record.</param>
        /// <param name="name">The name of the table or view in index position.</param>
        /// <remarks>
        /// Available in version 4.0.0.1 and later.
        /// </remarks>
        public void getTablesViews(int row, ref string name)
        {
            // The row index refers to the list the dealer filled through initTablesViews, so that
            // call normally comes first.
            init();
            DBDealer.getTablesViews(row, ref name);
        }

        /// <summary>
        /// Get the query results from the connecting table.
        /// </summary>
        /// <remarks>
        /// Available in version 4.0.0.1 and later.
        /// </remarks>
        public DataTable getQueryData(int maxRecords)
        {
            init();
            return DBDealer.getQueryData(maxRecords);
        }

        /// <summary>
        /// Init database operation object.
        /// </summary>
        private void init()
        {
            // A type change builds a new dealer, so nothing held by the previous one, such as its
            // last error, carries over.
            if ((DBDealer == null) || (DBDealer.ConnectionType != ConnectionType))
            {
                // create instance by connection type
                switch (ConnectionType)
                {
                    case CnTyp.eCTMSSQL:
                        DBDealer = new MSsql();
                        break;
                    case CnTyp.eCTORACLE:
                        DBDealer = new Oracle();
                        break;
                    // Any type other than SQL Server or Oracle falls back to ODBC.
                    default:
                        DBDealer = new ODBC();
                        break;
                }
            }

            // set connection string and table name.
            if (ConnectionString != string.Empty)
            {
                DBDealer.ConnectionString = ConnectionString;
            }
            if (TableName != string.Empty)
            {
                DBDealer.TableName = TableName;
            }
        }

        /// <summary>
        /// Parse specified ODBC connection string.
        /// </summary>
        /// <returns>Return false if the connection string is empty.</returns>
        /// <remarks>
        /// Available in version 4.6.0 and later.
        /// </remarks>
        public bool ParseConnStr(string connectionstring, ref string servername, ref string catalog, ref int authtype, ref string username, ref string password)
        {
            // The string is parsed by the dealer for the current ConnectionType, so which keys are
            // recognised depends on that type.
            init();
            return DBDealer.ParseConnStr(connectionstring, ref servername, ref catalog, ref authtype, ref username, ref password);
        }

        /// <summary>
        /// Compose a connection string to text database.
        /// </summary>
        /// <param name="servername">The source of data.</param>
        /// <param name="catalog">The name of the database.</param>
        /// <param name="username">The login ID.</param>
        /// <param name="password">The login password.</param>
        /// <returns>The connection string.</returns>
        /// <remarks>
        /// Available in version 4.1.0 and later.
        /// </remarks>
        public string BuildConnStr(string servername, string catalog, string username, string password)
        {
            // The result comes from the current type's dealer, so the same four values give a
            // different string for each type.
            init();
            return DBDealer.BuildConnStr(servername, catalog, username, password);
        }

        /// <summary>
        /// Hide the connection string's password.
        /// </summary>
        /// <param name="cnString">The connection string.</param>
        /// <returns>Screened connection string.</returns>
        /// <remarks>
        /// Available in version 4.1.0 and later.
        /// </remarks>
        public string HidePwdInCnString(string cnString)
        {
            init();
            return DBDealer.HidePwdInCnString(cnString);
        }

        /// <summary>
        /// Replace the connection string's password.
        /// </summary>
        /// <param name="cnString">The connection string.</param>
        /// <param name="newPwd">The substitute password.</param>
        /// <returns>Recreated connection string.</returns>
        /// <remarks>
        /// Available in version 4.1.0 and later.
        /// </remarks>
        public string ReplacePwdInCnString(string cnString, string newPwd)
        {
            init();
            return DBDealer.ReplacePwdInCnString(cnString, newPwd);
        }

        /// <summary>
        /// Get the password from the connecting string.
        /// </summary>
        /// <param name="connectionString">The connection string.</param>
        /// <returns>Password in the connection string.</returns>
        /// <remarks>
        /// Available in version 4.1.0 and later.
        /// </remarks>
        public string GetPwdFormCnString(string connectionString)
        {
            init();
            return DBDealer.GetPwdFormCnString(connectionString);
        }

        /// <summary>
        /// Verify that the connection string is valid.
        /// </summary>
        /// <param name="connectionString">The connection string.</param>
        /// <returns>True for valid, False for failure.</returns>
        /// <remarks>
        /// Available in version 4.1.0 and later.
        /// </remarks>
        public bool IsCnStringValid(string connectionString)
        {
            init();
            return DBDealer.IsCnStringValid(connectionString);
        }

        /// <summary>
        /// Refresh the connection whenever the connecting string is changed.
        /// </summary>
        /// <returns>Return true if success, false is otherwise.</returns>
        public bool RefreshConnection()
        {
            // init() runs first so the dealer holds the current ConnectionString before it
            // reconnects.
            init();
            return DBDealer.RefreshConnection();
        }
    }
}
