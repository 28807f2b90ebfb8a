/*
 * Describes and tests a reporting database connection for either SQL Server or Oracle. A base
 * class raises PropertyChanged and marks the object Modified when a setter stores a new value.
 * clsDatabase holds server, port, database, credential and schema fields, and rebuilds a provider
 * name and connection string when any of these changes. It opens ADO.NET connections through
 * DbProviderFactories and runs role and table probes to decide whether a database acts as a
 * staging or a warehouse store. clsStagingDB uses those probes to refuse a database that is not
 * staging, then reads workstation rows grouped by site.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Data.Common;
using System.Configuration;
using System.Windows.Forms;



namespace Galtarix.Reporting.Configuration.Server
{
    /// <summary>
    /// Indicates that the class or interface reports whenever one of its property values changed.
    /// </summary>
    public abstract class clsNotifyPropertyChangedBase : System.ComponentModel.INotifyPropertyChanged
    {
        /// <summary>
        /// Backing delegate for PropertyChanged. The accessors below add and remove handlers, and
        /// FirePropertyChanged invokes it.
        /// </summary>
        private System.ComponentModel.PropertyChangedEventHandler PropertyChangedEvent;
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged
        {
            // Synchronized locks on this instance, so concurrent subscribe and unsubscribe calls
            // on the same object run one at a time. Raising the event in FirePropertyChanged takes
            // no lock.
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add
            {
                PropertyChangedEvent += value;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove
            {
                PropertyChangedEvent -= value;
            }
        }

        /// <summary>
        /// Starts as Loaded because that is the enum's zero value. FirePropertyChanged moves it to
        /// Modified. Within this class Saved is set only through the Status setter.
        /// </summary>
        private enStatus _status;

        /// <summary>
        /// Compares the old value with the new value and, if not equal, sets the new value and raises the PropertyChanged event.
        /// </summary>
        /// <typeparam name="T">Type of the values.</typeparam>
        /// <param name="PropertyName">The name of the property to raise the event for.</param>
        /// <param name="OldValue">Reference to the old value.</param>
        /// <param name="NewValue">The potential new value.</param>
        /// <returns>True, if the value has changed, otherwise False.</returns>
        protected bool CheckPropertyChanged<T>(string PropertyName, ref T OldValue, ref T NewValue)
        {
            // Two nulls count as equal, so nothing is stored and no event fires.
            if (OldValue == null && NewValue == null)
            {
                return false;
            }
            // The first test short-circuits, so Equals is never called on a null OldValue. For
            // value types such as bool and the enums, only Equals decides. Example: OldValue false
            // and NewValue true stores true, raises the event and returns true. The setters rely
            // on that true to rebuild the connection string.
            if (((OldValue == null && NewValue != null) || !OldValue.Equals(NewValue)))
            {
                // NewValue is passed by ref only to match the signature; only OldValue, the
                // caller's backing field, is written.
                OldValue = NewValue;
                this.FirePropertyChanged(PropertyName);
                return true;
            }
            return false;
        }

        public enum enStatus
        {
            Loaded,
            Modified,
            Saved
        }


        public enStatus Status
        {
            get
            {
                return _status;
            }
            set
            {
                _status = value;
            }
        }

        /// <summary>
        /// Raises the PropertyChanged event with the provided arguments.
        /// </summary>
        /// <param name="PropertyName">Name of the property where the value was changed.</param>
        public void FirePropertyChanged(string PropertyName)
        {
            // The status change sits inside the subscriber check. With no handlers attached the
            // field still changes, but Status keeps its previous value.
            if (this.PropertyChangedEvent != null)
            {
                _status = enStatus.Modified;
                this.PropertyChangedEvent(this, new System.ComponentModel.PropertyChangedEventArgs(PropertyName));
            }
        }
    }

    /// <summary>
    /// Holds one database connection's settings. It derives the provider invariant name and
    /// connection string from them, and uses both to open connections for the staging and warehouse
    /// probes.
    /// </summary>
    public class clsDatabase : clsNotifyPropertyChangedBase
    {
        private const string MSSQL_PROVIDER = "System.Data.SqlClient";
        private const string ORACLE_PROVIDER = "Oracle.DataAccess.Client";

        /// <summary>
        /// Placeholders in order: {0} server, {1} port, {2} database name used as the SID, {3}
        /// user, {4} password.
        /// </summary>
        private const string ORACLE_CONNSTR_MASK = "User Id={3};Password={4};Data Source=(DESCRIPTION=(ADDRESS=(PROTOCOL=TCP)(HOST={0})(PORT={1}))(CONNECT_DATA=(SID={2})));";
        private const string ORACLE_CONNSTR_SERVICE_MASK = "user id={0};password={1};data source={2}";

        /// <summary>
        /// Example: server db01, port 1433, database Reports gives
        /// Server=db01,1433;Database=Reports;Trusted_Connection=True.
        /// </summary>
        private const string MSSQL_CONNSTR_MASK_WINAUTH = "Server={0},{1};Database={2};Trusted_Connection=True";
        private const string MSSQL_CONNSTR_MASK_SQLAUTH = "Server={0},{1};Database={2};user id={3};password={4}";

        public enum enOracleConnectionType
        {
            Basic,
            TNS
        }

        /// <summary>
        /// Raw values as entered. The UserName, Port, Server and DatabaseName getters trim, but
        /// buildConnectionString and Validate read these fields directly, untrimmed.
        /// </summary>
        string _userName;
        string _password;
        string _port;
        string _server;
        string _databaseName;
        string _targetShema;
        string _description;
        bool _windowsAuthentication;

        enOracleConnectionType _oracleConnectionType;

        TypeDB _type;
        ServerType _serverType;

        /// <summary>
        /// Both stay null until buildConnectionString first runs. That happens through a setter
        /// that actually changes a value, or through the ConnectionString getter. GetFactory, the
        /// probes and GetSQLDatabases read these fields as they are.
        /// </summary>
        string _provider;
        string _connectionString;

        clsConfiguration _configuration;

        internal string _db_user = "";

        public enum ServerType
        {
            MSSQL,
            Oracle,
        }

        public enum TypeDB
        {
            Staging,
            Warehouse,
            Unknown
        }

        /// <summary>
        /// Defaults to SQL Server on port 1433 with Windows authentication and empty strings. These
        /// defaults let Validate and the trimming getters run before anything is set.
        /// </summary>
        public clsDatabase(TypeDB Type)
        {
            _type = Type;
            _serverType = ServerType.MSSQL;
            _windowsAuthentication = true;
            _oracleConnectionType = enOracleConnectionType.Basic;
            _databaseName = "";
            _password = "";
            _port = "1433";
            _server = "";
            _userName = "";
            _targetShema = "";
            // A TypeDB.Unknown instance gets no description, so Description returns null for it.
            if (_type == TypeDB.Staging)
            {
                _description = AppResources.DatabaseStagingDescription;
            }
            else if (_type == TypeDB.Warehouse)
            {
                _description = AppResources.DatabaseWarehouseDescription;
            }
        }

        /// <summary>
        /// Configuration
        /// </summary>
        public clsConfiguration Configuration
        {
            get { return _configuration; }
            set { _configuration = value; }
        }

        public string Description
        {
            get { return _description; }
        }

        public bool WindowsAuthentication
        {
            get { return _windowsAuthentication; }
            set
            {
                // Only a real change rebuilds the connection string, switching between the trusted
                // and the user/password mask.
                if (CheckPropertyChanged("WindowsAuthentication", ref _windowsAuthentication, ref value))
                {
                    buildConnectionString();
                }
            }
        }

        public enOracleConnectionType OracleConnectionType
        {
            get { return _oracleConnectionType; }
            set
            {
                if (CheckPropertyChanged("OracleConnectionType", ref _oracleConnectionType, ref value))
                {
                    buildConnectionString();
                }
            }
        }

        /// <summary>
        /// Picks the provider and mask from the server type and the authentication or Oracle
        /// connection mode, then formats them with the current raw fields. Any value outside the
        /// two ServerType cases leaves both outputs unchanged.
        /// </summary>
        private void buildConnectionString()
        {
            if (_serverType == ServerType.MSSQL)
            {
                _provider = MSSQL_PROVIDER;
                if (_windowsAuthentication)
                {
                    _connectionString = string.Format(MSSQL_CONNSTR_MASK_WINAUTH, _server, _port, _databaseName);
                }
                else
                {
                    _connectionString = string.Format(MSSQL_CONNSTR_MASK_SQLAUTH, _server, _port, _databaseName, _userName, _password);
                }
            }
            else if (_serverType == ServerType.Oracle)
            {
                _provider = ORACLE_PROVIDER;
                if (_oracleConnectionType == enOracleConnectionType.Basic)
                {
                    // Basic mode builds a full TCP descriptor from host, port and SID, so it needs
                    // server and port.
                    _connectionString = string.Format(ORACLE_CONNSTR_MASK, _server, _port, _databaseName, _userName, _password);
                }
                else
                {
                    // TNS mode passes the database name as the data source alias; server and port
                    // are not used.
                    _connectionString = string.Format(ORACLE_CONNSTR_SERVICE_MASK, _userName, _password, _databaseName);
                }
            }
        }

        /// <summary>
        /// Depends on _provider having been built first, as described for that field.
        /// </summary>
        public DbProviderFactory GetFactory()
        {
            DbProviderFactory factory = DbProviderFactories.GetFactory(_provider);
            return factory;
        }

        public bool IsWarehouse()
        {
            return isWarehouseDB();
        }


        /// <summary>
        /// Opens its own connection and counts the current user's membership in the warehouse roles
        /// named in the query. On zero it falls back to a probe read of batch_dim. On SQL Server a
        /// nonzero count is enough; on Oracle a nonzero count still needs the probe to succeed. A
        /// failed probe returns false, while a failure to connect or to run the role query is
        /// logged and rethrown.
        /// </summary>
        private bool isWarehouseDB()
        {
            MyLogs.WriteMessage("Check if is a Warehouse database...");
            bool retVal = false;
            DbProviderFactory factory = DbProviderFactories.GetFactory(_provider);
            DbConnection conn = factory.CreateConnection();
            DbCommand execSQL = factory.CreateCommand();
            conn.ConnectionString = _connectionString;
            string strSQL = "";
            // Reset to the configured user on every call, so a value left by an earlier
            // Windows-authenticated check does not carry over.
            _db_user = _userName;
            try
            {
                MyLogs.WriteMessage("Create connection...");
                conn.Open();
                MyLogs.WriteMessage("Database connection created.");

                if (_serverType == ServerType.MSSQL)
                {
                    MyLogs.WriteMessage("Database type: MSSQL");
                    MyLogs.WriteMessage("Server: " + _server);
                    MyLogs.WriteMessage("Database: " + _databaseName);

                    // Counts rows that join database roles through role membership to a principal
                    // whose name matches {0}, ignoring case.
                    strSQL = "SELECT COUNT(*) AS dbuser FROM sys.database_principals AS A, sys.database_role_members AS B, sys.database_principals AS C WHERE A.principal_id = B.role_principal_id AND B.member_principal_id = C.principal_id AND UPPER(C.name) = UPPER('{0}') AND A.name in ('dorvolin_reader','dorvolin_advanced_reader','dorvolin_etl')";

                    if (_windowsAuthentication)
                    {
                        // Under Windows authentication no user name is configured, so the process
                        // identity is checked, e.g. CORP\\jsmith.
                        _db_user = System.Environment.UserDomainName + "\\" + System.Environment.UserName;
                    }

                }
                else if (_serverType == ServerType.Oracle)
                {
                    MyLogs.WriteMessage("Database type: ORACLE");
                    MyLogs.WriteMessage("Server: " + _server);
                    MyLogs.WriteMessage("Service name: " + _databaseName);
                    MyLogs.WriteMessage("Target shema: " + _targetShema);
                    // Switches the session's default schema so unqualified names such as batch_dim
                    // resolve in the target schema. This is skipped when the schema is empty or
                    // equals the login user, compared case-sensitively.
                    if (!string.IsNullOrEmpty(_targetShema) && _targetShema != _db_user)
                    {
                        execSQL.CommandText = "ALTER SESSION SET CURRENT_SCHEMA=" + _targetShema;
                        execSQL.Connection = conn;
                        execSQL.ExecuteNonQuery();
                    }

                    strSQL = "SELECT COUNT(*) FROM user_role_privs WHERE upper(username) = upper('{0}') AND upper(granted_role) in (upper('dorvolin_etl'))";
                }

                MyLogs.WriteMessage("User: " + _db_user);

                // Quotes are doubled before the name is placed inside the SQL literal. Example:
                // ab'c becomes ab''c. A null user becomes an empty string.
                strSQL = String.Format(strSQL, (_db_user ?? "").Replace("'", "''"));
                execSQL.CommandText = strSQL;

                MyLogs.WriteMessage(String.Format("Check user \"{0}\" roles. Execute SQL statment: {1}", _db_user, strSQL));
                execSQL.Connection = conn;

                // The count comes back as a provider-specific numeric type, and Convert handles
                // that. A count above 32767 would overflow Int16.
                int objReturn = Convert.ToInt16(execSQL.ExecuteScalar());
                // Without the role, the user may still qualify if it can read the warehouse table
                // directly.
                if (objReturn == 0)
                {
                    MyLogs.WriteMessage("Previous statment did not return any value. User not in 'dorvolin_etl' role.");

                    if (_serverType == ServerType.MSSQL)
                    {
                        strSQL = "SELECT COUNT(*) FROM batch_dim";
                    }
                    else if (_serverType == ServerType.Oracle)
                    {
                        strSQL = String.Format("SELECT COUNT(*) FROM batch_dim WHERE ROWNUM=0", _targetShema);
                    }

                    MyLogs.WriteMessage(String.Format("Check if user \"{0}\" can read database tables... Execute SQL statment: {1}", _db_user, strSQL));
                    execSQL.CommandText = strSQL;
                    execSQL.Connection = conn;
                    // A probe failure only means "not warehouse". It is logged and swallowed, so
                    // the outer catch does not rethrow it.
                    try
                    {
                        Convert.ToInt64(execSQL.ExecuteScalar());
                        retVal = true;
                        MyLogs.WriteMessage("Previous statment is executed successfuly.");
                    }
                    catch (Exception ex)
                    {
                        MyLogs.WriteMessage(String.Format("Prevoius statment generated an error: {0}", ex.ToString()));
                        retVal = false;
                    }

                }
                else
                {
                    MyLogs.WriteMessage("User found... User in role 'dorvolin_etl'.");
                    // On Oracle the role alone does not prove the target schema holds the
                    // warehouse objects, so the probe runs here too.
                    if (_serverType == ServerType.Oracle)
                    {
                        strSQL = String.Format("SELECT COUNT(*) FROM batch_dim WHERE ROWNUM=0", _targetShema);

                        MyLogs.WriteMessage(String.Format("Check if user \"{0}\" can read database views of the \"{1}\" target shema... Execute SQL statment: {2}", _db_user, _targetShema, strSQL));
                        execSQL.CommandText = strSQL;
                        execSQL.Connection = conn;
                        try
                        {
                            Convert.ToInt64(execSQL.ExecuteScalar());
                            retVal = true;
                            MyLogs.WriteMessage("Previous statment is executed successfuly.");
                        }
                        catch (Exception ex)
                        {
                            MyLogs.WriteMessage(String.Format("Prevoius statment generated an error: {0}", ex.ToString()));
                            retVal = false;
                        }
                    }
                    else
                    {
                        // On SQL Server the role membership alone marks the database as a
                        // warehouse.
                        retVal = true;
                    }
                }



            }

            catch (Exception ex)
            {
                // Reached when opening the connection, ALTER SESSION or the role query fails. The
                // error is logged and propagated to the caller.
                MyLogs.WriteMessage(String.Format("Prevoius statment generated an error: {0}", ex.ToString()));
                throw ex;
            }
            finally
            {
                // Closing in finally releases the connection whether the check returned or threw.
                conn.Close();
            }

            if (retVal)
            {
                MyLogs.WriteMessage("This is a warehouse database!");
            }
            else
            {
                MyLogs.WriteMessage("This is NOT a warehouse database!");
            }
            return retVal;
        }

        public bool IsStaging()
        {
            return isStagingDB();
        }
        /// <summary>
        /// Mirrors isWarehouseDB with the staging role and the workstation table. The Oracle probe
        /// here qualifies the table with the target schema, which Validate requires to be non-empty
        /// for Oracle. Probe failures give false; connection and role-query failures are logged and
        /// rethrown.
        /// </summary>
        private bool isStagingDB()
        {
            MyLogs.WriteMessage("Check if is a Staging database...");
            bool retVal = false;
            DbProviderFactory factory = DbProviderFactories.GetFactory(_provider);
            DbConnection conn = factory.CreateConnection();
            DbCommand execSQL = factory.CreateCommand();
            conn.ConnectionString = _connectionString;
            string strSQL = "";
            _db_user = _userName;
            try
            {
                MyLogs.WriteMessage("Create connection...");
                conn.Open();
                MyLogs.WriteMessage("Database connection created.");

                if (_serverType == ServerType.MSSQL)
                {
                    MyLogs.WriteMessage("Database type: MSSQL");
                    MyLogs.WriteMessage("Server: " + _server);
                    MyLogs.WriteMessage("Database: " + _databaseName);

                    strSQL = "SELECT COUNT(*) AS dbuser FROM sys.database_principals AS A, sys.database_role_members AS B, sys.database_principals AS C WHERE A.principal_id = B.role_principal_id AND B.member_principal_id = C.principal_id AND UPPER(C.name) = UPPER('{0}') AND A.name = 'dorvolin_staging'";

                    if (_windowsAuthentication)
                    {
                        _db_user = System.Environment.UserDomainName + "\\" + System.Environment.UserName;
                    }

                }
                else if (_serverType == ServerType.Oracle)
                {
                    MyLogs.WriteMessage("Database type: ORACLE");
                    MyLogs.WriteMessage("Server: " + _server);
                    MyLogs.WriteMessage("Service name: " + _databaseName);
                    MyLogs.WriteMessage("Target shema: " + _targetShema);
                    if (!string.IsNullOrEmpty(_targetShema) && _targetShema != _db_user)
                    {
                        execSQL.CommandText = "ALTER SESSION SET CURRENT_SCHEMA=" + _targetShema;
                        execSQL.Connection = conn;
                        execSQL.ExecuteNonQuery();
                    }

                    // Matches a single granted role rather than a list, ignoring case on both the
                    // user and the role name.
                    strSQL = "SELECT COUNT(*) FROM user_role_privs WHERE upper(username) = upper('{0}') AND upper(granted_role) = upper('dorvolin_staging')";
                }

                MyLogs.WriteMessage("User: " + _db_user);

                strSQL = String.Format(strSQL, (_db_user ?? "").Replace("'", "''"));
                execSQL.CommandText = strSQL;

                MyLogs.WriteMessage(String.Format("Check user \"{0}\" roles. Execute SQL statment: {1}", _db_user, strSQL));
                execSQL.Connection = conn;

                int objReturn = Convert.ToInt16(execSQL.ExecuteScalar());
                if (objReturn == 0)
                {
                    MyLogs.WriteMessage("Previous statment did not return any value. User without 'dorvolin_staging' role.");

                    if (_serverType == ServerType.MSSQL)
                    {
                        // SQL Server reads workstation unqualified, through the login's default
                        // schema.
                        strSQL = "SELECT COUNT(workstation_key) FROM workstation";
                    }
                    else if (_serverType == ServerType.Oracle)
                    {
                        strSQL = String.Format("SELECT COUNT(workstation_key) FROM {0}.workstation", _targetShema);
                    }

                    MyLogs.WriteMessage(String.Format("Check if user \"{0}\" can read database tables... Execute SQL statment: {1}", _db_user, strSQL));
                    execSQL.CommandText = strSQL;
                    execSQL.Connection = conn;
                    try
                    {
                        Convert.ToInt32(execSQL.ExecuteScalar());
                        retVal = true;
                        MyLogs.WriteMessage("Previous statment is executed successfuly.");
                    }
                    catch (Exception ex)
                    {
                        MyLogs.WriteMessage(String.Format("Prevoius statment generated an error: {0}", ex.ToString()));
                        retVal = false;
                    }
                }
                else
                {
                    MyLogs.WriteMessage("User found... User has staging role ('dorvolin_staging').");
                    if (_serverType == ServerType.Oracle)
                    {
                        strSQL = String.Format("SELECT COUNT(workstation_key) FROM {0}.workstation", _targetShema);

                        MyLogs.WriteMessage(String.Format("Check if user \"{0}\" can read database tables of the \"{1}\" target shema... Execute SQL statment: {2}", _db_user, _targetShema, strSQL));
                        execSQL.CommandText = strSQL;
                        execSQL.Connection = conn;
                        try
                        {
                            Convert.ToInt32(execSQL.ExecuteScalar());
                            retVal = true;
                            MyLogs.WriteMessage("Previous statment is executed successfuly.");
                        }
                        catch (Exception ex)
                        {
                            MyLogs.WriteMessage(String.Format("Prevoius statment generated an error: {0}", ex.ToString()));
                            retVal = false;
                        }
                    }
                    else
                    {
                        retVal = true;
                    }
                }



            }

            catch (Exception ex)
            {
                // Same propagation as the warehouse check, logged with a connection-failure
                // message.
                MyLogs.WriteMessage("Cannot connect to database: " + ex.ToString());
                throw ex;
            }
            finally
            {
                conn.Close();
            }

            if (retVal)
            {
                MyLogs.WriteMessage("This is a staging database!");
            }
            else
            {
                MyLogs.WriteMessage("This is NOT a staging database!");
            }
            return retVal;
        }

        /// <summary>
        /// Tests the expected kind first, then the other. Example: a Staging instance pointed at a
        /// warehouse fails isStagingDB, passes isWarehouseDB and returns Warehouse. Each check
        /// opens and closes its own connection, and an exception from either propagates instead of
        /// yielding Unknown.
        /// </summary>
        public TypeDB TestConnection()
        {
            TypeDB retVal = TypeDB.Unknown;
            MyLogs.WriteMessage(new string('-', 80));
            if (_type == TypeDB.Staging)
            {
                if (isStagingDB())
                {
                    retVal = TypeDB.Staging;
                }
                else if (isWarehouseDB())
                {
                    retVal = TypeDB.Warehouse;
                }
                else
                {
                    retVal = TypeDB.Unknown;
                    MyLogs.WriteMessage("This is an Unknown database!");
                }

            }
            else
            {
                // An instance created as TypeDB.Unknown runs no checks and returns Unknown.
                if (_type == TypeDB.Warehouse)
                {
                    if (isWarehouseDB())
                    {
                        retVal = TypeDB.Warehouse;
                    }
                    else if (isStagingDB())
                    {
                        retVal = TypeDB.Staging;
                    }
                    else
                    {
                        retVal = TypeDB.Unknown;
                        MyLogs.WriteMessage("This is an Unknown database!");
                    }
                }
            }
            
            return retVal;
        }

        public string ConnectionString
        {
            get
            {
                // Rebuilding on every read makes the string reflect the current fields even after
                // DBServerType resets them, and makes sure _provider is set before callers use
                // GetFactory.
                buildConnectionString();
                return _connectionString;
            }

        }

        /// <summary>
        /// Lists database names on a SQL Server instance. Oracle returns an empty list without
        /// connecting. Connection or schema errors propagate, and the connection is closed in
        /// finally.
        /// </summary>
        public List<string> GetSQLDatabases()
        {
            List<string> lstDBs = new List<string>();
            if (_serverType != ServerType.MSSQL)
            {
                return lstDBs;
            }
            DbProviderFactory factory = DbProviderFactories.GetFactory(_provider);
            DbConnection conn = factory.CreateConnection();
            DbConnectionStringBuilder connBuilder = factory.CreateConnectionStringBuilder();
            connBuilder.ConnectionString = _connectionString;
            // Dropping the Database key lets the listing work before a database is chosen or when
            // the chosen one does not exist.
            connBuilder.Remove("Database");
            conn.ConnectionString = connBuilder.ConnectionString;
            try
            {
                conn.Open();
                System.Data.DataTable dbTable;
                dbTable = conn.GetSchema("Databases");
                foreach (DataRow row in dbTable.Rows)
                {
                    // The first column of the Databases schema table holds the database name.
                    lstDBs.Add(row[0].ToString());
                }
                dbTable.Dispose();

            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                conn.Close();
            }
            return lstDBs;
        }

        public string UserName
        {
            // Returns the trimmed name. Setting null would make Trim throw here, so the setter
            // expects non-null strings.
            get { return _userName.Trim(); }
            set
            {
                if (CheckPropertyChanged("UserName", ref _userName, ref value))
                {
                    buildConnectionString();
                }
            }
        }

        public string Password
        {
            // Unlike the other text getters, the password is returned exactly as stored, without
            // trimming.
            get { return _password; }
            set
            {
                if (CheckPropertyChanged("Password", ref _password, ref value))
                {
                    buildConnectionString();
                }
            }
        }

        public string Port
        {
            get { return _port.Trim(); }
            set
            {
                if (CheckPropertyChanged("Port", ref _port, ref value))
                {
                    buildConnectionString();
                }
            }
        }

        public string Server
        {
            get { return _server.Trim(); ; }
            set
            {
                if (CheckPropertyChanged("Server", ref _server, ref value))
                {
                    buildConnectionString();
                }
            }
        }

        public TypeDB Type
        {
            get
            {
                return _type;
            }
        }

        public ServerType DBServerType
        {
            get
            {
                return _serverType;
            }
            set
            {
                // Switching server type clears everything typed for the old server. The fields are
                // reset directly, so only the DBServerType change itself raises PropertyChanged.
                if (CheckPropertyChanged("DBServerType", ref _serverType, ref value))
                {
                    _serverType = value;
                    // OracleConnectionType and Description are not reset.
                    _databaseName = "";
                    _password = "";
                    if (_serverType == ServerType.MSSQL)
                    {
                        // Each server type gets its usual listener port: 1433 for SQL Server, 1521
                        // for Oracle.
                        _port = "1433";
                    }
                    if (_serverType == ServerType.Oracle)
                    {
                        _port = "1521";
                    }
                    _server = "";
                    _userName = "";
                    _windowsAuthentication = true;
                    _targetShema = "";
                    buildConnectionString();
                }
            }
        }

        public string DatabaseName
        {
            get { return _databaseName.Trim(); }
            set
            {
                if (CheckPropertyChanged("DatabaseName", ref _databaseName, ref value))
                {
                    buildConnectionString();
                }
            }
        }

        public string TargetShema
        {
            get { return _targetShema.Trim(); }
            set
            {
                // The schema is not part of any connection string, so nothing is rebuilt. It is
                // read only by the probes and LoadWorkstations.
                CheckPropertyChanged("TargetShema", ref _targetShema, ref value);
            }
        }

        /// <summary>
        /// Returns false if any field the current server type needs is blank. All checks run, with
        /// no early exit, and no reason is reported.
        /// </summary>
        public bool Validate()
        {
            bool retVal = true;
            if (_serverType == ServerType.MSSQL)
            {
                if (_server.Trim() == "")
                {
                    retVal = false;
                }
                if (_databaseName.Trim() == "")
                {
                    retVal = false;
                }
                if (_port.Trim() == "")
                {
                    retVal = false;
                }
                else
                {
                    int n = 0;
                    // TryParse accepts surrounding whitespace, so " 1433 " passes while "14a3"
                    // does not.
                    if (!int.TryParse(_port, out n))
                    {
                        retVal = false;
                    }
                }

                // With Windows authentication on SQL Server, user name and password may be empty.
                if (!_windowsAuthentication)
                {
                    if (_userName.Trim() == "")
                    {
                        retVal = false;
                    }
                    if (_password.Trim() == "")
                    {
                        retVal = false;
                    }
                }

            }

            else if (_serverType == ServerType.Oracle)
            {
                // Oracle always requires a user, password, target schema and database name;
                // Windows authentication is not considered.
                if (_userName.Trim() == "")
                {
                    retVal = false;
                }
                if (_password.Trim() == "")
                {
                    retVal = false;
                }

                if (_targetShema.Trim() == "")
                {
                    retVal = false;
                }

                if (_databaseName.Trim() == "")
                {
                    retVal = false;
                }
                // TNS mode takes host and port from the alias, so server and port are checked only
                // in Basic mode. Example: TNS with an empty server is still valid.
                if (_oracleConnectionType != enOracleConnectionType.TNS)
                {
                    if (_server.Trim() == "")
                    {
                        retVal = false;
                    }
                    if (_port.Trim() == "")
                    {
                        retVal = false;
                    }
                    else
                    {
                        int n = 0;
                        if (!int.TryParse(_port, out n))
                        {
                            retVal = false;
                        }
                    }
                }
            }

            return retVal;
        }

    }



    /// <summary>
    /// Staging-database settings that can also load the workstation list. The constructor fixes
    /// TypeDB to Staging and takes the display name from resources.
    /// </summary>
    public class clsStagingDB : clsDatabase
    {
        string _name;

        public clsStagingDB()
            : base(clsDatabase.TypeDB.Staging)
        {
            _name = AppResources.DisplayNameStagingDB;
        }

        /// <summary>
        /// Refuses to read unless IsStaging passes, and chooses the error text by also trying
        /// IsWarehouse. It then opens a fresh connection, reads every workstation row and groups
        /// machines under clsSite objects in site-name order. Every check and the read open
        /// separate connections.
        /// </summary>
        public List<clsSite> LoadWorkstations()
        {
            System.Data.Common.DbProviderFactory factory = this.GetFactory();
            DbConnection conn = factory.CreateConnection();

            // Reading ConnectionString also rebuilds _provider, which the IsStaging check below
            // needs.
            conn.ConnectionString = this.ConnectionString;
            List<clsSite> sites = new List<clsSite>();
            string strSql = "";

            if (this.DBServerType == ServerType.MSSQL)
            {
                strSql = "SELECT * FROM workstation ORDER BY site_name ASC, machine_name ASC";
            }
            else if (this.DBServerType == ServerType.Oracle)
            {
                if (this.TargetShema != "")
                {
                    // Oracle qualifies the table as schema.workstation when a target schema is
                    // set.
                    strSql = String.Format("SELECT * FROM {0}workstation ORDER BY site_name ASC, machine_name ASC", this.TargetShema + ".");
                }
                else
                {
                    strSql = "SELECT * FROM workstation ORDER BY site_name ASC, machine_name ASC";
                }
            }

            DbCommand sqlSelect = factory.CreateCommand();
            sqlSelect.CommandText = strSql;

            try
            {
                // This check runs before the main connection opens, so a non-staging database is
                // rejected without reading workstation rows.
                if (!this.IsStaging())
                {
                    if (IsWarehouse())
                    {
                        throw new Exception(AppResources.WarningWarehouseToStaging);
                    }
                    else
                    {
                        throw new Exception(String.Format(AppResources.WarningUnknownToStaging, this._db_user));
                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }

            try
            {
                conn.Open();

                // Repeats the session schema switch on this connection. The setting is per
                // session, so the switch made during IsStaging does not carry over.
                if (!string.IsNullOrEmpty(TargetShema) && TargetShema != UserName)
                {
                    DbCommand execSQL = factory.CreateCommand();
                    execSQL.CommandText = "ALTER SESSION SET CURRENT_SCHEMA=" + TargetShema;
                    execSQL.Connection = conn;
                    execSQL.ExecuteNonQuery();
                    execSQL.Dispose();
                }


                sqlSelect.Connection = conn;
                DbDataReader rd = sqlSelect.ExecuteReader();
                // Placeholder only; each row either finds its site in the list or creates one
                // before use.
                clsSite s = new clsSite("");
                while (rd.Read())
                {
                    bool exists = false;
                    // Linear search by exact site name. Example: rows (A,m1), (A,m2), (B,m3)
                    // produce site A with m1 and m2, and site B with m3.
                    foreach (clsSite ss in sites)
                    {
                        if (ss.Name == rd.GetString(rd.GetOrdinal("site_name")))
                        {
                            exists = true;
                            s = ss;
                            break;
                        }
                    }
                    if (!exists)
                    {
                        s = new clsSite(rd.GetString(rd.GetOrdinal("site_name")));
                        sites.Add(s);
                    }

                    clsWorkstation w = new clsWorkstation(rd.GetString(rd.GetOrdinal("machine_name")));
                    var cd = rd.GetDateTime(rd.GetOrdinal("call_date"));
                    // SpecifyKind only labels the stored time as UTC without shifting it. ToString
                    // then uses the current culture's format, and the " UTC" suffix is appended to
                    // that text.
                    var spcd = DateTime.SpecifyKind(cd, DateTimeKind.Utc);
                    w.CallDate = spcd.ToString() + " UTC";
                    w.CallInfo = rd.GetString(rd.GetOrdinal("call_info"));
                    s.AddWorkstation(w);
                }
                rd.Close();

            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                // The connection closes even when reading fails, and the exception still reaches
                // the caller.
                conn.Close();
            }
            return sites;
        }

        /// <summary>
        /// Returns the display name loaded from resources in the constructor.
        /// </summary>
        public override string ToString()
        {
            return _name;
        }

    }

}
