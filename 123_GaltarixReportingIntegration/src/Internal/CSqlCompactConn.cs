/*
 * Keeps one shared connection per process to a local SQL Server Compact database file that several
 * processes use at once. Construction creates the file if it is missing and opens the connection.
 * Then, under a cross-process GlobalMutex, it creates the Process table and registers this
 * process: it claims free rows, its own rows and rows of dead owners, and picks the first claimed
 * id, or a new one, as this process's data table. It then creates that data table. On Disconnect,
 * each claimed table is dropped with its Process row if it is empty; otherwise its row is released
 * with used set to 0. All commands go through ExecuteNonQuery or ExecuteScalar, which serialize on
 * Locker and retry once after reconnecting on two specific native errors.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlServerCe;
using System.Threading;
using System.Data;
using System.IO;
using System.Diagnostics;
using System.Security.AccessControl;
using System.Security.Principal;
using Galtarix.Reporting.Integration.Internal.Interfaces;


namespace Galtarix.Reporting.Integration.Internal
{
    /// <summary>
    /// This object serves as a singleton instance for creating/destroying a connection to
    /// a local database table.
    /// </summary>
    internal class CSqlCompactConn : Galtarix.Reporting.Integration.Internal.Interfaces.ICSqlCompactConn
    {
        /// <summary>
        /// Lock object for instance creation, connection open, close and swap, and every command
        /// execution. Monitor locks are reentrant, so Disconnect can call Close, and Close can run
        /// commands, while the lock is already held.
        /// </summary>
        private const string Locker = "lockit";
        /// <summary>
        /// Static name of the data table this process writes to, set by InsertProcess2 from the
        /// first Process row it claims. It stays empty until registration succeeds, and both
        /// ProcessTable and GetTempTableName(int) build on it.
        /// </summary>
        private static string _locRawData = string.Empty;
        /// <summary>
        /// Guards only the _writeAllowed and _writeInitialized pair used in DbWriteAllowed.
        /// </summary>
        private const string LockWriteAllowed = "lockWriteAllowed";
        private static ICSqlCompactConn _instance;
        /// <summary>
        /// Cross-process mutex named RepCeDb. It is held while the Process table is created and
        /// rows are claimed, and again while rows are deleted or released on close, so two
        /// processes never edit Process rows at the same time. DeRegisterProcess2 sets it to null,
        /// and the next construction makes a new one.
        /// </summary>
        private static GlobalMutex _mu;

        private SqlCeConnection _conn;
        private readonly string _connectionString = string.Empty;
        /// <summary>
        /// Operating system id of this process, written into the used column of every Process row
        /// it claims.
        /// </summary>
        private long _processId;

        /// <summary>
        /// Names of all data tables this process claimed, in claim order. They stay paired index by
        /// index with _polledTableIds, which DeRegisterProcess2 walks on close.
        /// </summary>
        private readonly List<string> _polledTables = new List<string>();
        private readonly List<long> _polledTableIds = new List<long>();
        /// <summary>
        /// The subset of claimed tables whose previous owner was found gone; their rows may still
        /// hold data written by that owner.
        /// </summary>
        private readonly List<string> _orphanedTables = new List<string>();

        // write control    
        private bool _writeAllowed;  // write operations disaled temporarily due to temp DB size
        private bool _writeInitialized;  // remember the first state and print it

        /// <summary>
        /// The order matters. The file must exist before Open, and the connection must be open
        /// before any command runs. The Process table work runs inside _mu so that the
        /// claim-or-insert in InsertProcess2 cannot race with another process starting at the same
        /// time.
        /// </summary>
        protected CSqlCompactConn()
        {
            _connectionString = ConnectionString;
            CreateDb();
            Open();
            _mu = new GlobalMutex("RepCeDb", true);
            _mu.WaitOne();
            CreateProcessTable();
            InsertProcess2();
            _mu.ReleaseMutex();
            // This runs after the mutex is released because it only touches this process's own
            // table. If a reused row's table already exists, the resulting SqlCeException is
            // logged and tolerated.
            CreateTable(_locRawData);
        }
   
        /// <summary>
        /// Name of this process' table in the process table .
        /// </summary>
        public string ProcessTable
        {
            get { return _locRawData; }
        }

        /// <summary>
        /// Tables currently in use.
        /// </summary>
        public List<string> PolledTables
        {
            get { return _polledTables; }
        }

        /// <summary>
        /// Tables currently orphaned (and free for reuse and deletion) .
        /// </summary>
        public List<string> OrphanedTables
        {
            get { return _orphanedTables; }
        }

        /// <summary>
        /// ReportingConnection factory method.
        /// </summary>
        public static ICSqlCompactConn Instance
        {
            get
            {
                // Creation is lazy and happens under Locker, so concurrent first reads in this
                // process build a single connection. After Disconnect sets _instance to null, the
                // next read constructs and registers again.
                lock (Locker)
                {
                    if (_instance == null)
                    {                                            
                        _instance = new CSqlCompactConn();
                    }
                    
                    return _instance;
                }
            }
            set
            {
                // Stores any ICSqlCompactConn, so later reads return that object instead of
                // building a CSqlCompactConn.
                _instance = value;
            }
        }

        // Disconnect must be called once per process !!!

        internal static string ConnectionString
        {
            get
            {
                // Rebuilt from Config on every read, so Reconnect and IsConnectionAvailable use
                // the current settings, while _connectionString keeps the value captured at
                // construction. Max database size is in megabytes for SQL Server Compact, and
                // DbMaxSize also feeds the write threshold in DbWriteAllowed.
                string connectionString = "Data Source='" + Config.GetTempDbName() +
                                          "'; LCID=1033; Password=\"" + Config.Instance.SqlPassword +
                                          "\"; Encrypt = TRUE;max database size=" + Config.Instance.DbMaxSize +
                                          "; autoshrink threshold=10";

                return connectionString;
            }
        }

        /// <summary>
        /// Closes the active connection to the file and releases resources.
        /// Note: this method must be called once per program to make sure 
        ///       that temp tables are dropped upon program exit.
        /// </summary>
        /// <returns></returns>
        public void Disconnect()
        {
            lock (Locker)
            {
                // Only the first call after an instance was created closes and deregisters. Later
                // calls find _instance null and do nothing.
                if (_instance != null)
                {
                    Close();
                    _instance = null;
                }
            }
        }

        /// <summary>
        /// Return whether it is possible to connect to the datebase.
        /// </summary>
        /// <returns></returns>
        public static bool IsConnectionAvailable()
        {
            bool status = false;
            lock (Locker)
            {
                // When the file is missing, an attempt is made to create it. Any failure there is
                // ignored, because the open test below decides the result.
                if ( File.Exists(Config.GetTempDbName()) == false )
                {
                    try
                    {
                        SqlCeEngine engine = new SqlCeEngine(ConnectionString);
                        using (engine)
                        {
                            engine.CreateDatabase();
                        }
                    }
                    catch (Exception)
                    {
                    }
                }

                try
                {
                    // A throwaway connection is opened and closed. Only a successful open returns
                    // true; any exception is logged as a warning rather than thrown.
                    var temp = new SqlCeConnection(ConnectionString);
                    temp.Open();
                    temp.Close();
                    status = true;
                }
                catch (Exception ex)
                {
                    Reporting.Logger.LogWarning(typeof(CSqlCompactConn), "Connection is not available: {0}", ex.Message);
                }
            }

            return status;
        }

        /// <summary>
        /// Try to create a table in the database.
        /// </summary>
        /// <param name="tabName">Name of the table to be created.</param>
        /// <returns></returns>
        public bool CreateTable(string tabName)
        {
            bool status = false;
            // The table name is concatenated unquoted, so it must be a plain identifier such as
            // Rep_0000001A from MakeTableName(26). The three indexes cover the used column alone,
            // appId alone, and both together.
            string cmd =
                "CREATE TABLE "
                + tabName
                + " (id bigint identity(1,1) not null, " +
                "createDate datetime, appId nvarchar(50), fnName NTEXT, data1 varbinary(8000), data2 image, used nvarchar(50), constraint PK_" +
                tabName
                + " PRIMARY KEY (id))";

            try
            {
                // The index statements run only after the table was created. A failing CREATE
                // TABLE jumps to the catch, so an existing table keeps whatever indexes it already
                // has.
                ExecuteNonQuery(cmd);
                cmd = "CREATE INDEX idxUsed" + tabName + " ON " + tabName + " (used)";
                ExecuteNonQuery(cmd);
                cmd = "CREATE INDEX idxAppId" + tabName + " ON " + tabName + " (appId)";
                ExecuteNonQuery(cmd);
                cmd = "CREATE INDEX idxUA" + tabName + " ON " + tabName + " (used,appId)";
                ExecuteNonQuery(cmd);
                status = true;
            }
            catch (SqlCeException e)
            {
                Reporting.Logger.LogWarning(GetType(), e.Message);
                // Any SqlCeException, such as the one for a table that already exists, still
                // counts as success. Only other exceptions raise OnDatabaseError and return false.
                status = true;
            }
            catch (Exception e)
            {
                DatabaseErrorEventArgs ea =
                    new DatabaseErrorEventArgs("create table", cmd, e.Message);
                Reporting.OnDatabaseError(ea);
            }

            return status;
        }

        /// <summary>
        /// Return whether it it is alright to write to the database (limit in size reached).
        /// </summary>
        /// <returns></returns>
        public bool DbWriteAllowed()
        {
            bool status = false;
            // GetDbFileSize returns 0 when the file cannot be read, and 0 counts as writable.
            long db_size = GetDbFileSize();
            // The threshold is DbMaxSize times DbMaxPercent times 10000 bytes, that is
            // DbMaxPercent percent of DbMaxSize million bytes. With 256 and 80 it is 204,800,000,
            // and a file at or above that size disables writes. The casts to long happen before
            // multiplying.
            long db_warn_size = (long)Config.Instance.DbMaxSize * (long)Config.Instance.DbMaxPercent * 10000L;
            if (db_size < db_warn_size)
            {
                status = true;
            }

            lock (LockWriteAllowed)
            {
                // An info line or error event is produced only on the first call and on each
                // change between enabled and disabled, so repeated checks do not flood the log.
                if (status != _writeAllowed || !_writeInitialized)
                {
                    if (status)
                    {
                        Reporting.Logger.LogInfo(GetType(), "database write operations enabled");
                    }
                    else
                    {
                        DatabaseErrorEventArgs ea =
                            new DatabaseErrorEventArgs("check database size", string.Empty,
                                                       "database write operations disabled: file too big");
                        Reporting.OnDatabaseError(ea);
                    }

                    _writeInitialized = true;
                    _writeAllowed = status;
                }
            }

            return status;
        }

        /// <summary>
        /// Drop a table from the database.
        /// No error if the table can not be dropped.
        /// </summary>
        /// <param name="tabName">Name of the table to be dropped.</param>
        public void DropTable(string tabName)
        {
            string cmd = "DROP table " + tabName;

            try
            {
                // Checking existence first keeps a missing table from producing an error event.
                // Any other failure is reported through OnDatabaseError and never thrown.
                if (IsTableExists(tabName))
                {
                    ExecuteNonQuery(cmd);
                }
            }
            catch (Exception e)
            {
                DatabaseErrorEventArgs ea =
                    new DatabaseErrorEventArgs("DropTable", cmd, e.Message);
                Reporting.OnDatabaseError(ea);
            }
        }

        /// <summary>
        /// Replaces the shared connection with a fresh one built from the current ConnectionString,
        /// losing anything uncommitted on the old one. ExecuteScalar and ExecuteNonQuery call it
        /// after a matching native error. Holding Locker keeps other threads off the connection
        /// while it is swapped.
        /// </summary>
        public void Reconnect()
        {
            lock (Locker)
            {
                try
                {
                    _conn.Close();
                    _conn.Dispose();
                    _conn = new SqlCeConnection(ConnectionString);
                    _conn.Open();
                }
                catch (Exception e)
                {
                    DatabaseErrorEventArgs ea = 
                        new DatabaseErrorEventArgs("Reconnect to database", string.Empty, e.Message);
                    Reporting.OnDatabaseError(ea);
                }
            }
        }



        public string GetTempTableName(int id)
        {
            // Builds on this process's data table; for example, Rep_00000002 and 7 give
            // Rep_00000002_7.
            return GetTempTableName(_locRawData, id);
        }

        public string GetTempTableName(string baseTable, int id)
        {
            return baseTable + "_" + id.ToString();
        }

        public void DropTempTable(int id)
        {
            DropTable(GetTempTableName(id));
        }

        internal static string MakeTableName(long id)
        {
            // X8 pads the id to eight uppercase hexadecimal digits, so 255 becomes Rep_000000FF.
            // InsertProcess2 and DeRegisterProcess2 both map Process ids to table names through
            // this method, so every process sharing the file depends on the same format.
            return "Rep_" + id.ToString("X8");
        }

        internal static long GetDbFileSize()
        {
            long size = 0L;

            try
            {
                // Any failure, such as a missing file, leaves size at 0.
                FileInfo fi = new FileInfo(Config.GetTempDbName());
                size = fi.Length;
            }

            catch (Exception)
            {
            }

            return size;
        }

        /// <summary>
        /// Open a connection to the database.
        /// Pre-condition:  the target database has been specified.
        /// </summary>        
        private void Open()
        {
            lock (Locker)
            {
                try
                {
                    // Failures are reported through OnDatabaseError and not thrown, so
                    // construction continues after a failed open.
                    _conn = new SqlCeConnection(_connectionString);
                    _conn.Open();
                    Reporting.Logger.LogDebug(GetType(), "open database connection");
                }
                catch (Exception e)
                {
                    DatabaseErrorEventArgs ea = new DatabaseErrorEventArgs("open database", string.Empty, e.Message);
                    Reporting.OnDatabaseError(ea);
                }
                
            }
        }

        /// <summary>
        /// Close the connection to the database and deregister this process.
        /// </summary>
        private void Close()
        {
            lock (Locker)
            {
                try
                {
                    // Deregistration needs the open connection, so it runs before the close.
                    // Afterwards _conn is null, and a command run on this object throws.
                    DeRegisterProcess2();
                    Reporting.Logger.LogDebug(GetType(), "close database connection");
                    _conn.Close();
                    _conn.Dispose();
                    _conn = null;                    
                }
                catch (Exception e)
                {
                    DatabaseErrorEventArgs ea = new DatabaseErrorEventArgs("close database", string.Empty, e.Message);
                    Reporting.OnDatabaseError(ea);
                }                
            }
        }
      
        

        /// <summary>
        /// Try to make database writeable by all
        /// </summary>
        private void SetDbSecurity()
        {
            try
            {
                string path = Config.GetTempDbName();
                // WorldSid is the Everyone group. Granting it full control lets processes running
                // under other accounts open and write the shared file; failures are only logged.
                SecurityIdentifier sid = new SecurityIdentifier(WellKnownSidType.WorldSid, null);
                FileSecurity fileSecurity = File.GetAccessControl(path);
                fileSecurity.AddAccessRule(new FileSystemAccessRule(sid,
                     FileSystemRights.FullControl,
                     AccessControlType.Allow));
                File.SetAccessControl(path, fileSecurity);
            }
            
            catch (Exception ex)
            {
                Reporting.Logger.LogError(GetType(),string.Format("SetDbSecurity: {0}", ex));
            }
        }


        private void CreateDb()
        {
            lock (Locker)
            {
                try
                {
                    // CreateDatabase throws when the file already exists, and the empty catch then
                    // reuses the existing file. As a result, only the process that actually
                    // created the file sets its permissions.
                    SqlCeEngine engine = new SqlCeEngine(_connectionString);
                    using (engine)
                    {
                        engine.CreateDatabase();
                        SetDbSecurity();
                    }
                }
                catch (Exception)
                {
                }
            }
        }

        private void AddPolledTable(long id)
        {
            // Ids and names are appended together so both lists stay aligned.
            _polledTableIds.Add(id);
            _polledTables.Add(MakeTableName(id));
        }

        private void AddOrphanedTable(long id)
        {
            _orphanedTables.Add(MakeTableName(id));
        }

        // return true if there is an active guard in place
        private bool IsLocked(long id, long tableid)
        {
            // The owner of a row counts as alive while a GlobalMutex named Rep plus its process id
            // exists. When none exists, InsertProcess2 takes the row over as orphaned.
            bool status = GlobalMutex.Exists("Rep" + id);
            Reporting.Logger.LogInfo(GetType(), string.Format("Table {0} is {1} locked", tableid, (status ? "still" : "not")));
            return status;
        }

        /// <summary>
        /// Register this process in the process table and choose the table it uses.
        /// </summary>
        private void InsertProcess2()
        {
            lock (Locker)
            {
            long minTableId = 0;
            long maxTableId = 0;
            string cmd = "Process";
            SqlCeCommand cmdd = null;
            SqlCeResultSet rs = null;

                Reporting.Logger.DebugEntry(GetType(), "InsertProcess2");
                try
                {
                    _processId = Process.GetCurrentProcess().Id;
                    // Paired with StopProcessMutex, which DeRegisterProcess2 calls on close.
                    GlobalMutex.StartProcessMutex();

                    cmdd = _conn.CreateCommand();
                    Reporting.Logger.LogDebug(GetType(), cmd);
                    cmdd.CommandText = cmd;
                    // TableDirect opens the Process table itself. The updatable, scrollable result
                    // set lets each row's used column be rewritten in place while iterating.
                    cmdd.CommandType = CommandType.TableDirect;
                    rs = cmdd.ExecuteResultSet(ResultSetOptions.Updatable | ResultSetOptions.Scrollable);

                    Reporting.Logger.DebugEntry(GetType(), "SqlCeResultSet");
                    foreach (SqlCeUpdatableRecord rec in rs)
                    {
                        // Column 0 is the table id and column 1 the owning process id, both read
                        // from the current row of rs.
                        long used = rs.GetInt64(1);
                        long tableid = rs.GetInt64(0);
                        bool orphan = false;
                        bool takeOver = false;
                        // A row is taken when it is free (used 0), already marked with this
                        // process id, or owned by a process whose mutex no longer exists. Only the
                        // last case is recorded as orphaned.
                        if (used == 0 || used == _processId)
                        {
                            takeOver = true;
                        }
                        else
                        {
                            orphan = !IsLocked(used, tableid);
                            takeOver = orphan;
                        }
                        if (takeOver)
                        {
                            // 0 means nothing has been claimed yet, so ids must be positive. The
                            // first claimed row, in result-set order, names the data table.
                            if (minTableId == 0)
                            {
                                minTableId = tableid;
                            }
                            AddPolledTable(tableid);
                            if (orphan)
                            {
                                AddOrphanedTable(tableid);
                            }
                            rs.SetInt64(1, _processId);
                            rs.Update();
                        }

                        // The maximum is tracked over all rows, claimed or not, so a newly
                        // inserted id never collides with an existing row.
                        if (tableid > maxTableId)
                            maxTableId = tableid;
                    }

                    // Example: rows (1, live owner) and (2, live owner) yield no claim, so id 3 is
                    // inserted for this process, and an empty table yields id 1. With rows (1,
                    // live), (2, 0) and (3, dead owner), ids 2 and 3 are claimed, 3 is orphaned,
                    // and the data table is Rep_00000002.
                    if (minTableId == 0)
                    {
                        minTableId = maxTableId + 1;
                        SqlCeUpdatableRecord rec = rs.CreateRecord();

                        rec.SetInt64(0, minTableId);
                        rec.SetInt64(1, _processId);
                        rs.Insert(rec);
                        AddPolledTable(minTableId);
                    }

                    // If an exception occurs before this line, _locRawData keeps its previous
                    // value.
                    _locRawData = MakeTableName(minTableId);
                }
                catch (Exception e)
                {
                    DatabaseErrorEventArgs ea =
                        new DatabaseErrorEventArgs("InsertProcess2", cmd, e.Message);
                    Reporting.OnDatabaseError(ea);
                }
                finally
                {
                    if (rs != null)
                    {
                        if (!rs.IsClosed)
                            rs.Close();
                        rs.Dispose();
                        Reporting.Logger.DebugExit(GetType(), "SqlCeResultSet");
                    }
                    if (cmdd != null)
                        cmdd.Dispose();
                    Reporting.Logger.DebugExit(GetType(), "InsertProcess2");
                }
            }
        }

        /// <summary>
        /// Execute a SQL scalar command.
        /// </summary>
        /// <returns></returns>
        private object ExecuteScalar(string sqlCmd)
        {
            bool status = false;
            int executionRetry = 0;
            object retVal = DBNull.Value;

            // At most two attempts are made. Only on the first can native error 25155 or 25122
            // trigger Reconnect and a retry. Any other SqlCeException, or either code on the
            // second attempt, is rethrown, and non-SqlCe exceptions pass straight through.
            while(executionRetry < 2 && !status)
            {
                try
                {
                    executionRetry++;
                    lock (Locker)
                    {
                        using (SqlCeCommand command = _conn.CreateCommand()) 
                        {
                            command.CommandText = sqlCmd;
                            Reporting.Logger.LogDebug(GetType(), sqlCmd);
                            retVal = command.ExecuteScalar();
                            status = true;
                        }
                    }
                }
                catch (SqlCeException ex)
                {
                    bool isCommitErrorOccured = false;
                    bool shouldReturnOrReconnect = executionRetry < 2;
                    if (ex.Errors != null)
                    {
                        foreach (SqlCeError error in ex.Errors)
                        {
                            if (error.NativeError == 25155 || error.NativeError == 25122)
                            {
                                if (shouldReturnOrReconnect)
                                {
                                    isCommitErrorOccured = true;
                                }
                            }
                        }
                    }
                    if (isCommitErrorOccured)
                    {
                        Reporting.Logger.LogError(GetType(), "must reconnect - uncommitted data will be lost");
                        // Runs after the exception has already left the lock block; the loop then
                        // repeats the same command once on the new connection.
                        Reconnect();
                    }
                    else
                    {
                        throw;
                    }
                }
            }

            return retVal;
        }

        /// <summary>
        /// Execute a SQL command.
        /// </summary>
        private int ExecuteNonQuery(string sqlCmd)
        {
            bool status = false;
            int executionRetry = 0;
            int retVal = 0;
                      
            // Follows the same two-attempt retry rule as ExecuteScalar and returns the affected
            // row count of the successful attempt.
            while(executionRetry < 2 && !status)
            {
                try
                {
                    executionRetry++;
                    lock (Locker)
                    {
                        using (SqlCeCommand command = _conn.CreateCommand()) 
                        {
                            command.CommandText = sqlCmd;
                            Reporting.Logger.LogDebug(GetType(), sqlCmd);
                            retVal = command.ExecuteNonQuery();
                            status = true;
                        }                        
                    }
                }
                catch (SqlCeException ex)
                {
                    bool shouldReturnOrReconnect = executionRetry < 2;
                    bool isCommitErrorOccured = false;

                    if (ex.Errors != null)
                    {
                        foreach (SqlCeError error in ex.Errors)
                        {
                            if (error.NativeError == 25155 || error.NativeError == 25122)
                            {
                                if (shouldReturnOrReconnect)
                                {
                                    isCommitErrorOccured = true;
                                }
                            }
                        }
                    }
                    if (isCommitErrorOccured)
                    {
                        Reporting.Logger.LogError(GetType(), "must reconnect - uncommitted data will be lost");
                        Reconnect();
                    }
                    else
                    {
                        throw;
                    }
                }
            }

            return retVal;      
        }

        /// <summary>
        /// Clean up when going offline.
        /// </summary>
        private void DeRegisterProcess2()
        {
            List<long> deleteTableIdList = new List<long>();
            List<long> restoreTableIdList = new List<long>();
            string cmd = string.Empty;

            try
            {
                // Counting happens before _mu is taken. Each table goes either to the delete list
                // (no rows) or to the restore list (rows still present).
                foreach(long tableId in _polledTableIds)
                {
                    cmd = "select count(id) from " + MakeTableName(tableId);
                    int cnt = (int) ExecuteScalar(cmd);
                    if (cnt == 0)
                    {
                        deleteTableIdList.Add(tableId);
                    }
                    else
                    {
                        restoreTableIdList.Add(tableId);
                    }
                }
            }
            catch (Exception e)
            {
                DatabaseErrorEventArgs ea =
                        new DatabaseErrorEventArgs("DeRegisterProcess", cmd, e.Message);
                    Reporting.OnDatabaseError(ea);
            }
            // Changes to Process rows happen under the cross-process mutex, like the claims in
            // InsertProcess2.
            _mu.WaitOne();
            try
            {
                foreach (long id in deleteTableIdList)
                {   
                    // An empty table loses both its Process row and the table itself. Because new
                    // ids are the maximum plus one, its id is handed out again only if it was the
                    // highest.
                    cmd = "DELETE from Process where id = " + id;
                    ExecuteNonQuery(cmd);
                    cmd = "DROP table " + MakeTableName(id);
                    ExecuteNonQuery(cmd);
                }
                foreach (long id in restoreTableIdList)
                {   
                    // A table that still holds rows keeps its Process row with used reset to 0.
                    // The next process to register claims it along with its pending data.
                    cmd = "UPDATE Process set used = 0 where id = " + id;
                    ExecuteNonQuery(cmd);
                }
            }
            catch (Exception e)
            {
                DatabaseErrorEventArgs ea =
                        new DatabaseErrorEventArgs("DeRegisterProcess", cmd, e.Message);
                    Reporting.OnDatabaseError(ea);
            }                    
            finally
            {
                // Runs even when a command failed, pairing with StartProcessMutex in
                // InsertProcess2.
                GlobalMutex.StopProcessMutex();
            }
            _mu.ReleaseMutex();
            // Cleared so the next constructed instance creates its own mutex.
            _mu = null;
        }
     

        private void CreateProcessTable()
        {
            // id is the number that MakeTableName turns into a data table name; used holds the
            // owning process id, or 0 when the row is free.
            string cmd = "CREATE TABLE Process (id bigint not null primary key,  used bigint not null)";

            try
            {
                ExecuteNonQuery(cmd);
            }
            catch (SqlCeException e)
            {
                // Any SqlCeException, such as the one for a table another process already created,
                // is only logged, so every process can run this at startup.
                Reporting.Logger.LogInfo(GetType(), "CreateProcessTable: " + e.Message);
            }
            catch (Exception e)
            {
                DatabaseErrorEventArgs ea =
                    new DatabaseErrorEventArgs("create table", cmd, e.Message);
                Reporting.OnDatabaseError(ea);
            }
        }

        private string DebugSeconds(DateTime dtStart)
        {
            // Returns the time elapsed since dtStart, as TotalSeconds formatted to a string.
            TimeSpan ts = DateTime.Now - dtStart;
            return ts.TotalSeconds.ToString();
        }

        /// <summary>
        /// Determine whether a table exists.
        /// </summary>
        /// <param name="tableName"></param>
        /// <returns></returns>
        private bool IsTableExists(string tableName)
        {
            int count = 0;
            // Single quotes are doubled so the name forms a valid string literal. A null name
            // becomes an empty string and yields false.
            string cmd = "SELECT COUNT(TABLE_NAME) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = '" + (tableName ?? string.Empty).Replace("'", "''") + "'";
            object retObj = ExecuteScalar(cmd);

            // A DBNull result counts as zero.
            if (retObj != DBNull.Value)
                count = Convert.ToInt32(retObj);

            return count != 0;
        }
    }
}
