/*
 * Keeps one SQL Server Compact connection per instance; each sender and resender thread creates
 * its own instance to park unsent packets and hand them out again. The constructor creates the
 * database file and then opens the connection. Any failure in creating the file, such as an
 * existing file, is ignored, and a failure to open is reported through Reporting.OnDatabaseError.
 * To store a batch, TestResultSet writes it into a temp table for the thread, and BulkMove then
 * copies it into the shared process table. To resend, TakeBulk2 claims up to 50 rows by writing a
 * process-and-thread flag into their used column, and ReleaseBulk deletes or unclaims the rows
 * carrying that flag. SqlCeExceptions with either of two native error codes trigger Reconnect,
 * which replaces the connection.
 */
#region using
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlServerCe;
using System.Diagnostics;
using System.Threading;
#endregion

namespace Galtarix.Reporting.Integration
{
    internal class CSqlCompactClient
    {
        #region Member definitions
        /// <summary>
        /// Close sets this to null, so an instance must not be used after Close.
        /// </summary>
        private SqlCeConnection _conn = null;
        #endregion

        #region Constructor / destructor
        internal CSqlCompactClient()
        {
            string connStr = CSqlCompactConn.ConnectionString;

            try
            {
                using (SqlCeEngine eng = new SqlCeEngine(connStr))
                {
                    eng.CreateDatabase();
                }
            }
            catch (Exception)
            {
            }

            try
            {
                _conn = new SqlCeConnection(connStr);
                // _conn is assigned before Open, so if opening fails the instance holds a
                // connection that is not open. IsConnected then returns false, and the BgSender
                // and BgResender loops do not run.
                _conn.Open();
                Logger.Instance.LogDebug(this.GetType(), @"open database connection");
            }
            catch (Exception e)
            {
                DatabaseErrorEventArgs args = new DatabaseErrorEventArgs(
                    @"open database",
                    "",
                    e.Message);
                Reporting.OnDatabaseError(args);
            }
         }
        #endregion

        #region Various
        internal bool IsConnected()
        {
            return _conn.State == ConnectionState.Open;
        }
        internal void Close()
        {
            try
            {
                _conn.Close();
                _conn.Dispose();
                _conn = null;
                Logger.Instance.LogDebug(this.GetType(), @"close database connection");
            }
            catch (Exception e)
            {
                DatabaseErrorEventArgs args = new DatabaseErrorEventArgs(
                    @"close database",
                    "",
                    e.Message);
                Reporting.OnDatabaseError(args);
            }
        }
        /// <summary>
        /// Sums the cardinality of the primary-key indexes of tables whose names match the Rep_
        /// pattern. It returns 0 when the sum is DBNull, which happens when no such table exists,
        /// or when the query fails.
        /// </summary>
        internal long GetDbRecords()
        { 
            long lResult = 0;
            string sqlCmd = @"select sum(cardinality) from INFORMATION_SCHEMA.INDEXES where primary_key = 1 and table_name like 'Rep_%'";

            try
            {
                using (SqlCeCommand cmd = _conn.CreateCommand())
                {
                    cmd.CommandText = sqlCmd;
                    object objResult = cmd.ExecuteScalar();
                    if (objResult != DBNull.Value)
                    {
                        lResult = Convert.ToInt64(objResult);
                    }
                }
            }
            catch (Exception e)
            {
                DatabaseErrorEventArgs args = new DatabaseErrorEventArgs(
                    @"read record count",
                    sqlCmd,
                    e.Message);
                Reporting.OnDatabaseError(args);
            } 

            return lResult;
        }
        /// <summary>
        /// Opens an updatable, scrollable direct-table result set on Process and closes it without
        /// reading any rows; every exception is swallowed.
        /// </summary>
        internal void Junk()
        {
            string sqlCmd = "";

            try
            {
                sqlCmd = @"Process";
                using (SqlCeCommand cmd = _conn.CreateCommand())
                {
                    Logger.Instance.LogDebug(this.GetType(), sqlCmd);
                    cmd.CommandText = sqlCmd;
                    cmd.CommandType = CommandType.TableDirect;
                    using (SqlCeResultSet rsltSet = cmd.ExecuteResultSet(ResultSetOptions.Updatable | ResultSetOptions.Scrollable))
                    {
                        Logger.Instance.DebugEntry(this.GetType(), @"SqlCeResultSet");
                    }
                }
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Works in two phases. First it reads the Int64 in the first column of each Process row;
        /// each value names a table through MakeTableName. Then it opens each of those tables in
        /// PK_ index order and compares the createDate of the first row. The result starts at the
        /// current time, so with no tables or no rows it returns now. A failure in the first phase
        /// leaves the id list partial, and the second phase still runs.
        /// </summary>
        internal DateTime GetOldestRecord()
        {
            DateTime dtResult = DateTime.Now;
            string sqlCmd = "";
            List<Int64> lstTableIds = new List<Int64>();

            // first read the list of process tables and store in lstTableIds
            try
            {
                sqlCmd = @"Process";
                using (SqlCeCommand cmd1 = _conn.CreateCommand())
                {
                    Logger.Instance.LogDebug(this.GetType(), sqlCmd);
                    cmd1.CommandText = sqlCmd;
                    cmd1.CommandType = CommandType.TableDirect;
                    using (SqlCeResultSet rsltSet = cmd1.ExecuteResultSet(ResultSetOptions.Updatable | ResultSetOptions.Scrollable))
                    {
                        Logger.Instance.DebugEntry(this.GetType(), @"SqlCeResultSet");
                        // Iterating the result set moves its cursor, so GetInt64(0) reads the
                        // first column of the row currently visited.
                        foreach (SqlCeUpdatableRecord rec in rsltSet)
                        {
                            Int64 lTableId = rsltSet.GetInt64(0);
                            lstTableIds.Add(lTableId);
                        }
                        rsltSet.Close();
                    }
                    Logger.Instance.DebugExit(this.GetType(), @"SqlCeResultSet");
                }
            }
            catch (Exception)
            {
            }

            // then read from the tables storing the minimum rec
            try
            {
                foreach (Int64 id in lstTableIds)
                {
                    using (SqlCeCommand cmd2 = _conn.CreateCommand())
                    {
                        sqlCmd = CSqlCompactConn.MakeTableName(id);
                        cmd2.CommandText = sqlCmd;
                        cmd2.CommandType = CommandType.TableDirect;
                        cmd2.IndexName = @"PK_" + sqlCmd;
                        using (SqlCeResultSet rsltSet = cmd2.ExecuteResultSet(ResultSetOptions.Updatable | ResultSetOptions.Scrollable))
                        {
                            Logger.Instance.DebugEntry(this.GetType(), @"SqlCeResultSet");
                            int ord = rsltSet.GetOrdinal("createDate");
                            // ReadAbsolute(0) is false for an empty table, so such a table leaves
                            // the result unchanged.
                            if (rsltSet.ReadAbsolute(0))
                            {
                                DateTime dtRead = rsltSet.GetDateTime(ord);
                                if (dtRead < dtResult)
                                {
                                    dtResult = dtRead;
                                }
                            }
                            rsltSet.Close();
                        }
                        Logger.Instance.DebugExit(this.GetType(), @"SqlCeResultSet");
                    }
                }
            }
            catch (Exception e)
            {
                DatabaseErrorEventArgs args = new DatabaseErrorEventArgs(
                    @"read oldest record date",
                    sqlCmd,
                    e.Message);
                Reporting.OnDatabaseError(args);
            } 

            return dtResult;
        }
        #endregion

        #region Read Functions
        /// <summary>
        /// The id column is an identity, so inserts never set ordinal 0. Payloads of up to 8000
        /// bytes go to data1 and longer ones to data2 (see TestResultSet). An empty used value
        /// marks a row as unclaimed.
        /// </summary>
        internal void CreateTable(int idx)
        {
            string tableName = CSqlCompactConn.Instance.GetTempTableName(idx);

            string sqlCmd =
                @"CREATE TABLE " + tableName + @" (" 
                + @"id bigint identity(1,1) not null"
                + @", createDate datetime"
                + @", appId nvarchar(50)"
                + @", fnName NTEXT"
                + @", data1 varbinary(8000)"
                + @", data2 image"
                + @", used nvarchar(50)" +
                   @")";
            try
            {
                using (SqlCeCommand cmd = _conn.CreateCommand())
                {
                    Logger.Instance.LogDebug(this.GetType(), sqlCmd);
                    cmd.CommandText = sqlCmd;
                    cmd.ExecuteNonQuery();
                }
            }
            catch (SqlCeException e)
            {
                // A SqlCeException, such as an existing table, is only logged, so repeated
                // initialization continues; other exceptions are reported as database errors.
                Logger.Instance.LogInfo(this.GetType(), e.Message);
            }
            catch (Exception e)
            {
                DatabaseErrorEventArgs args = new DatabaseErrorEventArgs(
                    @"create table",
                    sqlCmd,
                    e.Message);
                Reporting.OnDatabaseError(args);
            }
        }
        /// <summary>
        /// Does nothing for an empty batch or when DbWriteAllowed is false. Each of at most two
        /// tries writes the batch to the thread's temp table and then calls BulkMove. On success
        /// BulkMove copies the rows into the process table; on failure it only empties the temp
        /// table, which discards any partial insert before the retry. After two failures the batch
        /// is not stored.
        /// </summary>
        internal void StoreBulkMessages(List<PackedData> lPd, int myThreadId)
        {
            int iTries = 0;

            if (lPd.Count > 0 && CSqlCompactConn.Instance.DbWriteAllowed())
            {
                bool bOk = false;
                do
                {
                    ++iTries;
                    bOk = TestResultSet(myThreadId, lPd);
                    BulkMove(myThreadId, bOk);
                }
                while (bOk == false && iTries < 2);
            }
        }
        #endregion

        #region Write functions
        /// <summary>
        /// Inserts one record per packet into the temp table for threadId. The ordinals 1 to 6
        /// follow the column order in CreateTable, and a 10000-byte payload goes to ordinal 5
        /// (data2) and is counted as long. iStep shows how far setup got, for the reconnect
        /// message: 1 before the command exists, 2 before the result set opens, 3 once it is open.
        /// Reconnect runs only after the finally block has disposed the result set and the command.
        /// </summary>
        private bool TestResultSet(int threadId, List<PackedData> lPd)
        {
            bool bResult = false;
            bool bReconnect = false;
            Logger.Instance.DebugEntry(this.GetType(), @"TestResultSet");

            SqlCeCommand cmd = null;
            SqlCeResultSet rsltSet = null;

            int iStep = 1;
            try
            {
                // insert into command
                string sqlCmd = CSqlCompactConn.Instance.GetTempTableName(threadId);
                cmd = new SqlCeCommand(sqlCmd, _conn);
                cmd.CommandType = CommandType.TableDirect;
                iStep = 2;
                rsltSet = cmd.ExecuteResultSet(ResultSetOptions.Updatable);
                iStep = 3;
                Logger.Instance.DebugEntry(this.GetType(), @"SqlCeResultSet");
                rsltSet.Read();
                int iLongRecords = 0;

                foreach (PackedData pd in lPd)
                {
                    SqlCeUpdatableRecord record = rsltSet.CreateRecord();
                    record.SetDateTime(1, System.DateTime.Now);
                    record.SetString(2, pd.AppId);
                    record.SetString(3, pd.FunctionName);
                    if (pd.Data.Length > 8000)
                    {
                        record.SetBytes(5, 0, pd.Data, 0, pd.Data.Length);
                        ++iLongRecords;
                    }
                    else
                    {
                        record.SetBytes(4, 0, pd.Data, 0, pd.Data.Length);
                    }
                    // The row is stored unclaimed, so TakeBulk2 can select it once it reaches the
                    // process table.
                    record.SetString(6, "");
                    rsltSet.Insert(record, DbInsertOptions.KeepCurrentPosition);
                }
                bResult = true;
                Logger.Instance.LogDebug(this.GetType(), @"" + lPd.Count + " records stored, " + iLongRecords + " long");
            }
            catch (SqlCeException e)
            {
                foreach (SqlCeError err in e.Errors)
                {
                    // Either of these two native error codes marks the failure as needing a
                    // reconnect, and such failures are not logged as errors here.
                    if (err.NativeError == 25155 || err.NativeError == 25122)
                    {
                        bReconnect = true;
                    }
                }
                if (!bReconnect)
                {
                    Logger.Instance.LogError(this.GetType(), @"" + e.ToString());
                }
            }
            catch (Exception e)
            {
                Logger.Instance.LogDebug(this.GetType(), @"" + e.ToString());
            }
            finally
            {
                DisposeResultSetAndCommand(rsltSet, cmd);
                Logger.Instance.DebugExit(this.GetType(), @"TestResultSet");
            }
            if (bReconnect)
            {
                Reconnect("TestResultSet_" + iStep.ToString());
            }
            return bResult;
        }
        // needs lock
        internal bool EmptyTable(string tabName)
        {
            // Returns false instead of throwing when the delete fails; the exception is dropped.
            bool bResult = false;
            string sqlCmd = @"DELETE from " + tabName;
            try
            {
                ExecuteNonQuery(sqlCmd);
                bResult = true;
            }
            catch (Exception)
            {
            }
            return bResult;
        }

        /// <summary>
        /// Processes the ten temp tables derived from destTable: each one's rows are copied into
        /// destTable with their claim cleared, and the temp table is emptied. Errors are tolerated
        /// and not reported.
        /// </summary>
        internal void EmptyTempTables(string destTable)
        {
            for (int i = 0; i < 10; ++i)
            {
                string tabName = CSqlCompactConn.Instance.GetTempTableName(destTable, i);
                BulkMove2(destTable, tabName, true, true);
                // in case of orphans - do not delete from process table
                if (!destTable.Equals(CSqlCompactConn.Instance.ProcessTable))
                {
                    DropTempTableIfExists(tabName);
                }
            }
        }

        private void DropTempTableIfExists(string tabName)
        {
            // A failed drop, for example of a table that does not exist, is ignored.
            string sqlCmd = @"DROP table " + tabName;
            try
            {
                ExecuteNonQuery(sqlCmd);
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Makes at most two attempts and returns the number of affected rows. If the first attempt
        /// fails with either of the two reconnect codes, it reconnects and tries once more. Any
        /// other SqlCeException, or a failure on the second attempt, is rethrown. Exceptions of
        /// other types propagate at once, with no retry.
        /// </summary>
        private int ExecuteNonQuery(string sqlCmd)
        {
            bool bExec = false;
            int iChanged = 0;
            int iTries = 0;

            while (iTries < 2 && !bExec)
            {
                try
                {
                    ++iTries;
                    using (SqlCeCommand cmd = _conn.CreateCommand())
                    {
                        cmd.CommandText = sqlCmd;
                        Logger.Instance.LogDebug(this.GetType(), sqlCmd);
                        iChanged = cmd.ExecuteNonQuery();
                        bExec = true;
                    }
                }
                catch (SqlCeException e)
                {
                    bool bReconnect = false;
                    // This is true only during the first attempt, so a reconnect error on the
                    // second attempt reaches the throw below.
                    bool bTryLonger = iTries < 2;
                    if (e.Errors != null)
                    {
                        foreach (SqlCeError err in e.Errors)
                        {
                            if (err.NativeError == 25155 || err.NativeError == 25122)
                            {
                                if (bTryLonger)
                                {
                                    bReconnect = true;
                                }
                            }
                        }
                    }
                    if (bReconnect)
                    {
                        Reconnect("ExecuteNonQuery");
                    }
                    else
                    {
                        throw e;
                    }
                }
            }
            return iChanged;
        }
        /// <summary>
        /// Uncommitted work on the old connection is lost. If reopening fails, the error is only
        /// logged, the info line still follows, and later IsConnected checks decide whether the
        /// caller continues.
        /// </summary>
        private void Reconnect(string fnName)
        {
            Logger.Instance.LogError(this.GetType(), @"" + fnName + ": must reconnect - uncommitted data will be lost");

            try
            {
                _conn.Close();
                _conn.Dispose();
                _conn = new SqlCeConnection(CSqlCompactConn.ConnectionString);
                _conn.Open();
            }
            catch (Exception e)
            {
                Logger.Instance.LogError(this.GetType(), @"Reconnect: " + e.ToString());
            }
            Logger.Instance.LogInfo(this.GetType(), @"reconnected");
        }
        #endregion

        #region Write functions

        /// <summary>
        /// okDone copies all rows of tabName into destTable with used reset to '', which releases
        /// them for resending. tabName is then emptied, and unless tolerateError is set, failures
        /// are reported.
        /// </summary>
        private void BulkMove2(string destTable, string tabName, bool okDone, bool tolerateError)
        {
            string sqlCmd = "";
            try
            {
                Logger.Instance.LogDebug(this.GetType(), @"-> BulkMove");
                if (okDone)
                {
                    // The column list leaves out id, so destTable assigns fresh identity values.
                    // Setting used to '' makes the moved rows claimable by TakeBulk2.
                    sqlCmd = @"INSERT into " + destTable
                        + @" (createDate, fnName, appId, data1, data2, used)"
                        + @" select createDate, fnName, appId, data1, data2, ''"
                        + @" from " + tabName;
                    // ExecuteNonQuery throws on failure, which skips EmptyTable, so the rows stay
                    // in the temp table rather than being lost.
                    ExecuteNonQuery(sqlCmd);
                }
                // EmptyTable also runs in tolerant mode. Those temp tables are then dropped
                // by the caller, or kept empty for the process table.
                EmptyTable(tabName);
            }
            catch (Exception e)
            {
                if (!tolerateError)
                {
                    DatabaseErrorEventArgs args = new DatabaseErrorEventArgs(
                    @"bulk move",
                    sqlCmd,
                    e.ToString());
                    Reporting.OnDatabaseError(args);
                }
            }
            finally
            {
                Logger.Instance.LogDebug(this.GetType(), @"<- BulkMove");
            }
        }
        /// <summary>
        /// BgResender passes the strings from PolledTables as tabId, so locking element 0 uses the
        /// same object that TakeBulk2 and ReleaseBulk lock for that table. This keeps a resender
        /// from claiming or deleting rows in that table while this move runs.
        /// </summary>
        internal void BulkMove(int threadId, bool okDone)
        {
            string tabName = CSqlCompactConn.Instance.ProcessTable;
            string tempName = CSqlCompactConn.Instance.GetTempTableName(threadId);

            // transfer messages when posted or keep in table for later retry
            //  lock thread such that table will not be deleted immediately after transfer
            string strLock = CSqlCompactConn.Instance.PolledTables[0];
            lock (strLock)
            {
                BulkMove2(tabName, tempName, okDone, false);
            }
        }
        /// <summary>
        /// Null arguments are skipped and an already closed result set is not closed again; any
        /// error is logged rather than thrown.
        /// </summary>
        internal void DisposeResultSetAndCommand(SqlCeResultSet rsltSet, SqlCeCommand cmd)
        {
            try
            {
                if (rsltSet != null)
                {
                    if (!rsltSet.IsClosed)
                    {
                        rsltSet.Close();
                    }
                    rsltSet.Dispose();
                    Logger.Instance.DebugExit(this.GetType(), @"SqlCeResultSet");
                }
                if (cmd != null)
                {
                    cmd.Dispose();
                }
            }
            catch (Exception e)
            {
                Logger.Instance.LogError(this.GetType(), @"Dispose: " + e.ToString());
            }
        }

        /// <summary>
        /// Claims up to 50 unclaimed rows of tabId for appId by writing this thread's flag into
        /// used. It copies their function name and payload into lPd and writes each claim with
        /// Update. It returns true if no exception occurred, even when no row was taken. Rows
        /// flagged before an error keep the flag, so the caller releases them.
        /// </summary>
        internal bool TakeBulk2(string appId, List<PackedData> lPd, string tabId)
        {
            bool bResult = false;

            // normalize empty application name to "" 
            if (appId == null)
            {
                appId = "";
            }

            DateTime dtStart;
            int myThread = Thread.CurrentThread.ManagedThreadId;
            int myProcess = Process.GetCurrentProcess().Id;
            // relies on distinct thread ids (no problem currently)
            string myFlag = myProcess + "-" + myThread;
            bool bReconnect = false;
            int iStep = 1;

            lock (tabId)
            {
                dtStart = System.DateTime.Now;
                Logger.Instance.DebugEntry(this.GetType(), @"TakeBulk");

                SqlCeCommand cmd = null;
                SqlCeResultSet rsltSet = null;

                try
                {
                    string sqlCmd = tabId;

                    cmd = new SqlCeCommand(sqlCmd, _conn);

                    // read up to 50 entries and update table (changes used field and read back)
                    //    where appID = appId and used is empty
                    object[] rangeEntryObjects = new object[2] 
                        { @"", appId } ;

                    cmd.CommandType = CommandType.TableDirect;
                    cmd.IndexName = @"idxUA" + tabId;
                    // The range has a start and no end, so the scan can go past the matching keys;
                    // that is why each row is tested for an empty used value and an equal appId
                    // below.
                    cmd.SetRange(DbRangeOptions.InclusiveStart, rangeEntryObjects, null);

                    int iBulk = 0;
                    int iTotal = 0;

                    iStep = 2;
                    rsltSet = cmd.ExecuteResultSet(ResultSetOptions.Updatable | ResultSetOptions.Scrollable);
		    		iStep = 3;
		    		Logger.Instance.DebugEntry(this.GetType(), @"SqlCeResultSet");

                    int ordId = rsltSet.GetOrdinal("id");
                    int ordApp = rsltSet.GetOrdinal("appId");
                    int ordUse = rsltSet.GetOrdinal("used");
                    int ordData1 = rsltSet.GetOrdinal("data1");
                    int ordData2 = rsltSet.GetOrdinal("data2");
                    int ordFn = rsltSet.GetOrdinal("fnName");

                    foreach (SqlCeUpdatableRecord rec in rsltSet)
                    {
                        string strUse = rsltSet.GetString(ordUse);
                        string strApp = rsltSet.GetString(ordApp);
                        if (strUse.Length == 0 && strApp.Equals(appId))
                        {
                            rsltSet.SetString(ordUse, myFlag);
                            PackedData pd = new PackedData();
                            pd.AppId = appId;
                            pd.FunctionName = rsltSet.GetString(ordFn);
                            Int64 length = 0;
                            int iData = ordData1;
                            if (rsltSet.IsDBNull(ordData1))
                            {
                                iData = ordData2;
                            }
                            // GetBytes with a null buffer returns the field length, which sizes
                            // the array for the real read on the next line.
                            length = rsltSet.GetBytes(iData, 0, null, 0, 0);
                            pd.Data = new byte[length];
                            rsltSet.GetBytes(iData, 0, pd.Data, 0, (int)length);
                            lPd.Add(pd);
                            rsltSet.Update();
                            ++iBulk;
                        }
                        ++iTotal;
                        // Only claimed rows count toward the limit: if 120 rows match, 50 are
                        // claimed and the rest stay for the next call.
                        if (iBulk == 50) // chosen arbitrarily between 10 and 10000
                        {
                            break;
                        }
                    }

                    bResult = true;

                }
                catch (SqlCeException e)
                {
                    foreach (SqlCeError err in e.Errors)
                    {
                        if (err.NativeError == 25155 || err.NativeError == 25122)
                        {
                            bReconnect = true;
                        }
                    }
                    if (!bReconnect)
                    {
                        DatabaseErrorEventArgs args = new DatabaseErrorEventArgs(
                           @"TakeBulk",
                           tabId,
                           e.Message);
                        Reporting.OnDatabaseError(args);
                    }
                }
                catch (Exception e)
                {
                    DatabaseErrorEventArgs args = new DatabaseErrorEventArgs(
                       @"TakeBulk",
                       tabId,
                       e.Message);
                    Reporting.OnDatabaseError(args);
                }
                finally
                {
                    DisposeResultSetAndCommand(rsltSet, cmd);
                    Logger.Instance.DebugExit(this.GetType(), @"TakeBulk " + DebugSeconds(dtStart) + @" Msgs: " + lPd.Count.ToString());
                }
            }
            // The reconnect happens after the lock is released and the result set is disposed, so
            // it does not hold the table lock.
            if (bReconnect)
            {
                Reconnect("TakeBulk_" + iStep.ToString());
            }
            return bResult;
        }

        // called after TakeBulk: deletes the taken records if sent,
        // otherwise clears their used flag for a later retry
        internal void ReleaseBulk(int numRecords, bool sentOk, string tabId)
        {
            string sqlCmd = "";


            int iCmdCount = 0;

            int myThread = Thread.CurrentThread.ManagedThreadId;
            int myProcess = Process.GetCurrentProcess().Id;
            // The same process-and-thread flag as in TakeBulk2: sentOk deletes the rows that carry
            // it, otherwise their used value is reset to '' so any resender can claim them again.
            string myFlag = myProcess + "-" + myThread;

            try
            {
                if (sentOk)
                {
                    sqlCmd = @"DELETE from " + tabId + @" where used = '" + myFlag + @"'";
                }
                else
                {
                    sqlCmd = @"update " + tabId + @" set used = '' where used = '" + myFlag + @"'";
                }

                lock (tabId)
                {
                    DateTime dtStart = System.DateTime.Now;
                    Logger.Instance.DebugEntry(this.GetType(), @"ReleaseBulk");

                    // release or delete 
                    try
                    {
                        iCmdCount = ExecuteNonQuery(sqlCmd);
                    }
                    catch (Exception e)
                    {
                        DatabaseErrorEventArgs args = new DatabaseErrorEventArgs(
                            @"release bulk",
                            sqlCmd,
                            e.Message);
                        Reporting.OnDatabaseError(args);
                    }
                    Logger.Instance.DebugExit(this.GetType(), @"ReleaseBulk " + DebugSeconds(dtStart));
                }
                // Only a delete count that differs from the number taken is logged; for example,
                // 48 deleted rows after 50 were taken logs an error. A different unclaim count is
                // not logged.
                if (iCmdCount != numRecords)
                {
                    if (sentOk)
                    {
                        Logger.Instance.LogError(this.GetType(), @"deleted " + iCmdCount + @" rows instead of " + numRecords);
                    }
                }
            }
            catch (Exception e)
            {
                DatabaseErrorEventArgs args = new DatabaseErrorEventArgs(
                    @"release bulk",
                    sqlCmd,
                    e.Message);
                Reporting.OnDatabaseError(args);
            }
        }
        /// <summary>
        /// Returns the time elapsed since dtStart in seconds, as text for the debug log.
        /// </summary>
        private string DebugSeconds(DateTime dtStart)
        {
            DateTime dtNow = DateTime.Now;
            TimeSpan ts = new TimeSpan(dtNow.Ticks - dtStart.Ticks);
            return ts.TotalSeconds.ToString();
        }
        #endregion
    }
}
