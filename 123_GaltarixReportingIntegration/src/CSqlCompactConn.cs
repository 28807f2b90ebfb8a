using System;
using System.Collections.Generic;
using System.Linq;
using System.Data.SqlServerCe;
using System.Data;
using Galtarix.DocumentReconciliation;
using Galtarix.Reporting.Integration.DTO;
using System.Security;
using System.Security.Principal;
using System.Security.AccessControl;
using System.IO;
using System.Diagnostics;
using System.Threading;


namespace Galtarix.Reporting.Integration
{
    #region CSqlCompactConn class

    /// <summary>
    /// CSqlCompactConn interface to SqlCECommand objects.
    /// 
    /// This class provides basic database opening/closing and reconnecting functions along with its initialization.
    /// </summary>
    internal class CSqlCompactConn
    {
        #region Connection to SqlServer database
        static CSqlCompactConn _instance = null;
        static string _locker = "lockit";
        static string _locRawData = "";             // name of table for RawData
        static ManualResetEvent evStopped = new ManualResetEvent(false);    // signals when threads are forced to stop
        static GlobalMutex _mu = null;

        private SqlCeConnection _conn;
        private long _processId;

        /// <summary>
        /// Private constructor to define single connection instance for this class.
        /// Connect.
        /// Create the database on first use.
        /// Create Process table.
        /// </summary>
        private CSqlCompactConn()
        {
            _connectionString = ConnectionString;
            CreateDb();
            Open();
            _mu = new GlobalMutex("RepCeDb", true);
            _mu.WaitOne();
            CreateProcessTable();
            InsertProcess2();  // also creates RawData table
            _mu.ReleaseMutex();
            CreateTable(_locRawData);
        }

        /// <summary>
        /// The CSqlCompactConn class is limited to a single connection instance.
        /// This method provides access to that connection by locking it prior to allowing use.
        /// </summary>
        /// <remarks>
        /// Note that the Instance function will lock the connection instance prior to allowing
        /// access.
        /// Since the returned value refers to a SqlCeConnection object, it is essential that
        /// no code holds the connection locked longer than absolutely necessary. Otherwise,
        /// performance will suffer greatly.
        /// </remarks>
        public static CSqlCompactConn Instance
        {
            get
            {
                lock (_locker)
                {
                    if (_instance == null)
                    {
                        _instance = new CSqlCompactConn();
                    }
                }
                return _instance;
            }
        }

        // disconnect to allow non-SqlCE operations require database file access
        public static void Disconnect()
        {
            lock (_locker)
            {
                if (_instance != null)
                {
                    Instance.Close();
                    _instance = null;
                }
            }
        }

        /// <summary>
        /// Connection string for embedded SQL Compact database
        /// </summary>
        internal static string ConnectionString
        {
            get
            {
                // Data Source must be at end due to c++ string to MS String conversion
                return
                    "Data Source='" + Config.GetTempDbName() +
                    "'; LCID=1033;" +
                    " Password=\"" + Config.Instance.SqlPassword + "\"; Encrypt = TRUE;" +
                    "max database size=" + Config.Instance.DbMaxSize + "; autoshrink threshold=10";
            }
        }

        internal string ProcessTable
        {
            get { return _locRawData; }
        }

        private string _connectionString = "";             // SQL Server database connection string
        private List<string> _polledTables = new List<string>();
        private List<long> _polledTableIds = new List<long>();
        private List<string> _orphanedTables = new List<string>();
        internal List<string> PolledTables { get { return _polledTables; } }
        internal List<string> OrphanedTables { get { return _orphanedTables; } }


        /// <summary>
        /// Open connection to the database.
        /// </summary>
        /// <remarks>
        /// Before calling, caller must set the ConnectionString class properties to appropriate
        /// values.
        /// </remarks>
        private void Open()
        {
            lock (_locker)
            {
                try
                {
                    _conn = new SqlCeConnection(_connectionString);
                    _conn.Open();
                    Logger.Instance.LogDebug(GetType(), "open database connection");
                }
                catch (Exception ex)
                {
                    DatabaseErrorEventArgs de = new DatabaseErrorEventArgs("open database", "", ex.Message);
                    Reporting.OnDatabaseError(de);
                }
            }
        }

        /// <summary>
        /// Close the connection to the SQL Server object.
        /// </summary>
        /// <remarks>
        /// This releases these objects along with the lock on the connection object to allow access by
        /// other processes.
        /// </remarks>
        private void Close()
        {
            lock (_locker)
            {
                try
                {
                    DeRegisterProcess2();
                    Logger.Instance.LogDebug(GetType(), "close database connection");
                    _conn.Close();
                    _conn.Dispose();
                    _conn = null;
                }
                catch (Exception ex)
                {
                    DatabaseErrorEventArgs de = new DatabaseErrorEventArgs("close database", "", ex.Message);
                    Reporting.OnDatabaseError(de);
                }
            }
        }

        private void SetDbSecurity()
        {
            try
            {
                String dbName = Config.GetTempDbName();
                SecurityIdentifier identity = new SecurityIdentifier(WellKnownSidType.WorldSid, null);
                FileSecurity fs = File.GetAccessControl(dbName);
                FileSystemAccessRule far = new FileSystemAccessRule(identity, FileSystemRights.FullControl, AccessControlType.Allow);
                fs.AddAccessRule(far);
                File.SetAccessControl(dbName, fs);
            }
            catch (Exception e)
            {
                Logger.Instance.LogError(GetType(), string.Format("SetDbSecurity: {0}", e.ToString()));
            }

        }

        /// <summary>
        /// If the database file doesn't exist, create it. Do nothing if it already exists.
        /// </summary>
        /// <remarks>
        /// The database file cannot exist when a SqlCeEngine.CreateDatabase operation is performed or
        /// the operation will fail with an exception.
        /// </remarks>
        private void CreateDb()
        {
            lock (_locker)
            {
                SqlCeEngine engine;
                try
                {
                    engine = new SqlCeEngine(_connectionString);
                    using (engine)
                    {
                        engine.CreateDatabase();
                        SetDbSecurity();  // give permission to all to connect
                    }
                }
                catch (Exception)
                {
                    // don't care, engine only creates database if it doesn't exist
                }
            }
        }

        //
        // create the table where data is temporarily stored for report generation.
        // the command will fail if the table already exists. such indicates
        //  another process is running SqlCompactConn so this DLL can talk to it
        internal bool CreateTable(string tabName)
        {
            bool didIt = false;

            string sqlCmd = "";
            try
            {
                // raw data table
                sqlCmd = "CREATE TABLE " + tabName +
                    " (id bigint identity(1,1) not null, createDate datetime, appId nvarchar(50), fnName NTEXT, data1 varbinary(8000), data2 image, used nvarchar(50), constraint PK_" + tabName + " PRIMARY KEY (id))";
                ExecuteNonQuery(sqlCmd);
                sqlCmd = "CREATE INDEX idxUsed" + tabName + " ON " + tabName + " (used)";
                ExecuteNonQuery(sqlCmd);
                sqlCmd = "CREATE INDEX idxAppId" + tabName + " ON " + tabName + " (appId)";
                ExecuteNonQuery(sqlCmd);
                sqlCmd = "CREATE INDEX idxUA" + tabName + " ON " + tabName + " (used,appId)";
                ExecuteNonQuery(sqlCmd);
                didIt = true;
            }
            catch (SqlCeException sce)
            {
                // log it, unless it's a mulitple connect problem
                Logger.Instance.LogError(GetType(), sce.Message);
                didIt = true;
            }
            catch (Exception ex)
            {
                DatabaseErrorEventArgs de = new DatabaseErrorEventArgs("create table", sqlCmd, ex.Message);
                Reporting.OnDatabaseError(de);
            }
            return didIt;
        }

        internal static string MakeTableName(long id)
        {
            return "Rep_" + id.ToString("X8");
        }

        private void AddPolledTable(long id)
        {
            _polledTableIds.Add(id);
            _polledTables.Add(MakeTableName(id));
        }

        private void AddOrphanedTable(long id)
        {
            _orphanedTables.Add(MakeTableName(id));
        }

        private bool IsLocked(long id, long tableId)
        {
            bool locked = GlobalMutex.Exists("Rep" + id);
            Logger.Instance.LogInfo(GetType(), String.Format("Table {0} is {1} locked", tableId, locked ? "still" : "not"));
            return locked;
        }

        // register this process with the Process table
        // registered process and instance appears in the table
        // collect polled tables and orphans
        private void InsertProcess2()
        {
            lock (_locker)  // shouldn't be needed
            {
                // work variables
                long id = 0;        // holds polled id
                long maxId = 0;     // holds max id currently in use
                string sqlCmd = "Process";
                SqlCeCommand cmd = null;
                SqlCeResultSet process = null;

                Logger.Instance.DebugEntry(GetType(), "InsertProcess2");

                try
                {
                    _processId = System.Diagnostics.Process.GetCurrentProcess().Id;

                    // start a thread to set up a named mutex while this instance exists
                    // if this process exits abnormally, then the mutex will disappear allow polling from other processes
                    GlobalMutex.StartProcessMutex();

                    cmd = _conn.CreateCommand();
                    Logger.Instance.LogDebug(GetType(), sqlCmd);
                    cmd.CommandText = sqlCmd;
                    cmd.CommandType = CommandType.TableDirect;
                    process = cmd.ExecuteResultSet(ResultSetOptions.Updatable | ResultSetOptions.Scrollable);
                    Logger.Instance.DebugEntry(GetType(), "SqlCeResultSet");
                    foreach (SqlCeUpdatableRecord r in process)
                    {
                        Int64 procId = process.GetInt64(1);
                        Int64 recId = process.GetInt64(0);
                        bool orphan = false;
                        bool update = false;
                        if (procId == 0 || procId == _processId)
                        {
                            // clean up invalid entries, eg. from testing, and update this instance's entry
                            update = true;
                        }
                        else
                        {
                            orphan = !IsLocked(procId, recId);
                            update = orphan;
                        }
                        if (update)
                        {
                            if (id == 0)
                            {
                                id = recId;    // will poll first one it finds
                            }
                            AddPolledTable(recId);
                            if (orphan)
                            {
                                AddOrphanedTable(recId);
                            }
                            process.SetInt64(1, _processId);
                            process.Update();
                        }
                        if (recId > maxId)
                        {
                            // track the largest id for new polled instance
                            maxId = recId;
                        }
                    }

                    // if no entry found for this instance, create new entry and new table
                    if (id == 0)
                    {
                        id = maxId + 1;
                        SqlCeUpdatableRecord r = process.CreateRecord();
                        r.SetInt64(0, id);
                        r.SetInt64(1, _processId);
                        process.Insert(r);
                        AddPolledTable(id);
                    }

                    _locRawData = MakeTableName(id);
                }
                catch (Exception ex)
                {
                    DatabaseErrorEventArgs de = new DatabaseErrorEventArgs("InsertProcess2", sqlCmd, ex.Message);
                    Reporting.OnDatabaseError(de);
                }
                finally
                {
                    if (process != null)
                    {
                        if (!process.IsClosed)
                        {
                            process.Close();
                        }
                        process.Dispose();
                        Logger.Instance.DebugExit(GetType(), "SqlCeResultSet");
                    }
                    if (cmd != null)
                    {
                        cmd.Dispose();
                    }

                    Logger.Instance.DebugExit(GetType(), "InsertProcess2");
                }
            }
        }

        private object ExecuteScalar(string sqlCmd)
        {
            bool done = false;
            int loopCount = 0;
            object obj = DBNull.Value;

            while (loopCount < 2 && !done)
            {
                try
                {
                    ++loopCount;
                    lock (_locker)
                    {
                        using (SqlCeCommand cmd = _conn.CreateCommand())
                        {
                            cmd.CommandText = sqlCmd;
                            Logger.Instance.LogDebug(GetType(), sqlCmd);
                            obj = cmd.ExecuteScalar();
                            done = true;
                        }
                    }
                }
                catch (SqlCeException sce1)
                {
                    bool reconnect = false;
                    bool reconnectAllowed = loopCount < 2;
                    // this message appears after we've connected and had 3rd party PC processing problems in customers fields environment
                    // local environment may require reconnect when a main memory leak has occurred in our web application, COM interop, and SqlCompact code;
                    // suggest singleton access
                    if (sce1.Errors != null)
                    {
                        foreach (SqlCeError err in sce1.Errors)
                        {
                            if (err.NativeError == 25155 || err.NativeError == 25122)
                            {
                                // not fatal
                                if (reconnectAllowed)
                                {
                                    reconnect = true;
                                }
                            }
                        }
                    }
                    if (reconnect)
                    {
                        Logger.Instance.LogError(GetType(), "must reconnect - uncommitted data will be lost");
                        Reconnect();
                    }
                    else
                    {
                        throw sce1;
                    }
                }
            }
            return obj;
        }

        private int ExecuteNonQuery(string sqlCmd)
        {
            bool done = false;
            int loopCount = 0;
            int affected = 0;

            while (loopCount < 2 && !done)
            {
                try
                {
                    ++loopCount;
                    lock (_locker)
                    {
                        using (SqlCeCommand cmd = _conn.CreateCommand())
                        {
                            cmd.CommandText = sqlCmd;
                            Logger.Instance.LogDebug(GetType(), sqlCmd);
                            affected = cmd.ExecuteNonQuery();
                            done = true;
                        }
                    }
                }
                catch (SqlCeException sce)
                {
                    bool reconnectAllowed = loopCount < 2;
                    // this message appears after we've connected and had 3rd party PC processing problems in customers fields environment
                    // local environment may require reconnect when a main memory leak has occurred in our web application, COM interop, and SqlCompact code;
                    // suggest singleton access
                    bool reconnect = false;
                    if (sce.Errors != null)
                    {
                        foreach (SqlCeError err in sce.Errors)
                        {
                            if (err.NativeError == 25155 || err.NativeError == 25122)
                            {
                                // not fatal
                                if (reconnectAllowed)
                                {
                                    reconnect = true;
                                }
                            }
                        }
                    }
                    if (reconnect)
                    {
                        Logger.Instance.LogError(GetType(), "must reconnect - uncommitted data will be lost");
                        Reconnect();
                    }
                    else
                    {
                        throw sce;
                    }
                }
            }
            return affected;
        }

        // if this instance exits without checkpointing all data,
        // data and table must be retained to allow retrieval
        private void DeRegisterProcess2()
        {
            List<long> deleted = new List<long>();
            List<long> marked = new List<long>();
            string sqlCmd = "";
            int count;

            // this process
            try
            {
                // partition the tables currently polled into two groups:
                // completed - no records left, none in use - delete these
                // partially read - at least one is being used by other clients - leave these for later clean up.
                foreach (long id in _polledTableIds)
                {
                    sqlCmd = "select count(id) from " + MakeTableName(id);
                    count = (int)ExecuteScalar(sqlCmd);
                    // empty tables are deleted immediately
                    // other tables will be collected by a polling process
                    if (count == 0)
                    {
                        deleted.Add(id);
                    }
                    else
                    {
                        marked.Add(id);
                    }
                }
            }
            catch (Exception ex)
            {
                DatabaseErrorEventArgs de = new DatabaseErrorEventArgs("DeRegisterProcess", sqlCmd, ex.Message);
                Reporting.OnDatabaseError(de);
            }

            _mu.WaitOne();
            // delete or orphan the polled tables, mark this instance therefor.
            try
            {
                foreach (long id in deleted)
                {
                    sqlCmd = "DELETE from Process where id = " + id;
                    ExecuteNonQuery(sqlCmd);
                    sqlCmd = "DROP table " + MakeTableName(id);
                    ExecuteNonQuery(sqlCmd);
                }
                foreach (long id in marked)
                {
                    sqlCmd = "UPDATE Process set used = 0 where id = " + id;
                    ExecuteNonQuery(sqlCmd);
                }
            }
            catch (Exception ex)
            {
                DatabaseErrorEventArgs de = new DatabaseErrorEventArgs("DeRegisterProcess", sqlCmd, ex.Message);
                Reporting.OnDatabaseError(de);
            }
            finally
            {
                // release the mutex
                GlobalMutex.StopProcessMutex();
            }
            _mu.ReleaseMutex();
            _mu = null;
        }

        private void CreateProcessTable()
        {
            string sqlCmd = "CREATE TABLE Process (id bigint not null primary key,  used bigint not null)";
            try
            {
                ExecuteNonQuery(sqlCmd);
            }
            catch (SqlCeException sce)
            {
                // already there - OK
                Logger.Instance.LogInfo(GetType(), "CreateProcessTable: " + sce.Message);
            }
            catch (Exception ex)
            {
                DatabaseErrorEventArgs de = new DatabaseErrorEventArgs("create table", sqlCmd, ex.Message);
                Reporting.OnDatabaseError(de);
            }
        }
        #endregion
        static internal int numInvocations = 0;
        static internal string lockme = "lockme";
        static internal List<PackedData2> lPd2 = new List<PackedData2>();

        internal static long GetDbFileSize()
        {
            long fileSize = 0;
            try
            {
                System.IO.FileInfo fi = new FileInfo(Config.GetTempDbName());
                fileSize = fi.Length;
            }
            catch (Exception)
            {
            }
            return fileSize;
        }
        internal bool DbWriteAllowed()
        {
            bool allowed = false;
            long fileSize = GetDbFileSize();
            long maxAllowed = ((long)Config.Instance.DbMaxSize * (long)Config.Instance.DbMaxPercent) * 10000;
            if (fileSize < maxAllowed)
            {
                allowed = true;
            }
            lock (_lockWriteAllowed)
            {
                if ((allowed != _writeAllowed) || !_writeInitialized)
                {
                    if (allowed)
                    {
                        Logger.Instance.LogInfo(GetType(), "database write operations enabled");
                    }
                    else
                    {
                        DatabaseErrorEventArgs de = new DatabaseErrorEventArgs("check database size", "", "database write operations disabled: file too big");
                        Reporting.OnDatabaseError(de);
                    }
                    _writeInitialized = true;
                    _writeAllowed = allowed;
                }
            }
            return allowed;
        }
        string _lockWriteAllowed = "lockWriteAllowed";
        bool _writeAllowed = false;
        bool _writeInitialized = false;

        internal void DropTable(string tabName)
        {
            string sqlCmd = "DROP table " + tabName;
            try
            {
                ExecuteNonQuery(sqlCmd);
            }
            catch (SqlCeException sce)
            {
                DatabaseErrorEventArgs de = new DatabaseErrorEventArgs("DropTable", sqlCmd, sce.Message);
                Reporting.OnDatabaseError(de);
            }
        }

        // totally reset connection. invalidates dataReader and all queries run to date
        internal void Reconnect()
        {
            lock (_locker)
            {
                _conn.Close();
                _conn.Dispose();
                _conn = new SqlCeConnection(ConnectionString);
                _conn.Open();
            }
        }


        // debug time tracking
        private string DebugSeconds(DateTime dtStart)
        {
            TimeSpan ts = DateTime.Now - dtStart; ;
            return ts.TotalSeconds.ToString();
        }
    

        // temp table construction
	    internal string GetTempTableName(int id)
        {
            return GetTempTableName(_locRawData, id);
	    }
	    internal string GetTempTableName(string baseTable, int id)
        {
		    return baseTable  + "_" + id.ToString();
	    }
	    internal void DropTempTable(int id)
        {
		    DropTable(GetTempTableName(id));
	    }
    }
    #endregion
}
