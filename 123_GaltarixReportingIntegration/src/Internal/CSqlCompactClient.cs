/*
 * Keeps one SQL Server Compact connection open and uses the database as a local message store.
 * Producers first insert a batch into a per-thread temp table (TestResultSet), and BulkMove then
 * copies it into the process table under a lock. Consumers claim up to 50 unclaimed rows for an
 * app id with TakeBulk2 by writing a process-thread marker into the used column, and later call
 * ReleaseBulk to delete those rows or unclaim them. The only shared state is the _conn field,
 * which Reconnect replaces after out-of-memory or out-of-storage errors. Most failures are logged
 * or raised through Reporting.OnDatabaseError rather than thrown to the caller.
 */
using Galtarix.Reporting.Integration.Internal.Interfaces;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlServerCe;
using System.Diagnostics;
using System.Threading;

namespace Galtarix.Reporting.Integration.Internal
{
    internal class CSqlCompactClient : ICSqlCompactClient
    {
        /// <summary>
        /// Every method here issues its commands on this connection. It is null after Close, and it
        /// can also be null when the constructor fails to create it; Reconnect swaps it for a new
        /// instance.
        /// </summary>
        private SqlCeConnection _conn = null;  // data channel during system lifetime

        /// <summary>
        /// opens a stable connection to the database
        /// </summary>
        internal CSqlCompactClient()
        {
            // create DB if necessary
            string conStr = CSqlCompactConn.ConnectionString;

            // CreateDatabase throws when the database file already exists, so this empty catch
            // lets start-up continue against an existing store, and any other creation failure is
            // ignored here as well.
            try
            {
                using (SqlCeEngine engine = new SqlCeEngine(conStr))
                    engine.CreateDatabase();
            }
            catch
            {
            }
            try
            {
                // If opening fails, the error goes to OnDatabaseError and the object is still
                // constructed, so callers should check IsConnected before relying on it.
                _conn = new SqlCeConnection(conStr);
                _conn.Open();
                Reporting.Logger.LogDebug(GetType(), "open database connection");
            }
            catch (Exception exc)
            {
                DatabaseErrorEventArgs ex = new DatabaseErrorEventArgs("open database", string.Empty, exc.Message);
                Reporting.OnDatabaseError(ex);
            }
        }

         /// <summary>
        /// closes an an established database connection
        /// </summary>
        public void Close()
        {
            try
            {
                // Close does not guard against a null _conn, so a second call throws inside the
                // try and is reported as a "close database" error.
                _conn.Close();
                _conn.Dispose();
                _conn = null;
                Reporting.Logger.LogDebug(GetType(), "close database connection");
            }
            catch (Exception exc)
            {
                DatabaseErrorEventArgs ex = new DatabaseErrorEventArgs("close database", string.Empty, exc.Message);
                Reporting.OnDatabaseError(ex);
            }
        }
        public void CreateTable(int idx)
        {
            string tableName = CSqlCompactConn.Instance.GetTempTableName(idx);
            // The column order fixes the ordinals TestResultSet writes to: id 0, createDate 1,
            // appId 2, fnName 3, data1 4, data2 5, used 6. Payloads up to 8000 bytes fit data1 and
            // larger ones go to the image column data2. A row with an empty used value is
            // unclaimed.
            string insSql = "CREATE TABLE " + tableName + " (id bigint identity(1,1) not null, createDate datetime, appId nvarchar(50), fnName NTEXT, data1 varbinary(8000), data2 image, used nvarchar(50))";

            try
            {
                using (SqlCeCommand cmd = _conn.CreateCommand())
                {
                    Reporting.Logger.LogDebug(GetType(), insSql);
                    cmd.CommandText = insSql;
                    cmd.ExecuteNonQuery();
                }
            }
            catch (SqlCeException ex)
            {
                // need to get here if the process terminated below and was restarted
                Reporting.Logger.LogWarning(GetType(), ex.Message);
            }
            catch (Exception ex)
            {
                // Only non-database exceptions reach this branch and are raised as errors;
                // SqlCeExceptions, such as one from a table that already exists, are only logged
                // as warnings above.
                DatabaseErrorEventArgs e = new DatabaseErrorEventArgs("create table", insSql, ex.Message);
                Reporting.OnDatabaseError(e);
            }
        }
        public void EmptyTempTables(string destTable)
        {
            // Walks temp-table slots 0 to 9 for the destination. Each slot is copied into
            // destTable and then emptied, with errors tolerated. The temp table is dropped
            // afterwards unless the destination is the process table itself.
            for (int idx = 0; idx < 10; idx++)
            {
                string src = CSqlCompactConn.Instance.GetTempTableName(destTable, idx);
                // With okDone and tolerateError both true, a missing or unreadable temp table
                // produces no error event. That lets the loop run over slots that were never
                // created.
                BulkMove2(destTable, src, true, true);
                if (!destTable.Equals(CSqlCompactConn.Instance.ProcessTable))
                    DropTempTableIfExists(src);
            }
        }
        public bool IsConnected()
        {
            bool ok = false;
            // The state check means a connection that exists but failed to open, or was closed,
            // also reports false.
            if (_conn != null)
	            ok = (_conn.State == ConnectionState.Open);
            return ok;
        }
        internal long GetDbRecords()
        {
            long numrecs = 0;
            // Estimates the total row count of all tables named Rep_* by adding up the cardinality
            // of their primary-key indexes in the schema views. It does not count the rows
            // directly.
            string qryCmd = "select sum(cardinality) from INFORMATION_SCHEMA.INDEXES where primary_key = 1 and table_name like 'Rep_%'";
            try
            {
                using (SqlCeCommand cmd = _conn.CreateCommand())
                {
                    cmd.CommandText = qryCmd;
                    object o = cmd.ExecuteScalar();
                    // SUM returns DBNull when no table matches, and in that case the count stays
                    // 0. On any error the method also returns 0, after raising a database error.
                    if (o != System.DBNull.Value)
                    {
                        numrecs = Convert.ToInt64(o);
                    }
                }
            }
            catch (Exception exc)
            {
                DatabaseErrorEventArgs ex = new DatabaseErrorEventArgs("read record count", qryCmd, exc.Message);
                Reporting.OnDatabaseError(ex);
            }
            return numrecs;
        }
        internal void Junk()
        {
            // open the process table as an updatable result set
            try
            {
                // Opens the Process table directly, with no SQL, as an updatable scrollable result
                // set and disposes it at once. Any exception is swallowed, so nothing is reported
                // to the caller.
                string tabName = "Process";
                using (SqlCeCommand c = _conn.CreateCommand())
                {
                    Reporting.Logger.LogDebug(GetType(), tabName);
                    c.CommandText = tabName;

                    c.CommandType = CommandType.TableDirect;
                    using (c.ExecuteResultSet(ResultSetOptions.Updatable | ResultSetOptions.Scrollable))
                    {
                        Reporting.Logger.DebugEntry(GetType(), "SqlCeResultSet");
                    }
                }
            }
            catch (Exception)
            {
            }
        }
        internal DateTime GetOldestRecord()
        {
            // The search starts at the current time. If there are no tables, no rows, or the first
            // pass fails, the method therefore returns roughly now.
            DateTime oldest = DateTime.Now;
            string tabName = string.Empty;
            List<long> tabno = new List<long>();
            
            // get an all of the process table records
            try
            {
                tabName = "Process";
                using (SqlCeCommand c = _conn.CreateCommand())
                {
                    Reporting.Logger.LogDebug(GetType(), tabName);
                    c.CommandText = tabName;

                    c.CommandType = CommandType.TableDirect;
                    using (SqlCeResultSet r = c.ExecuteResultSet(ResultSetOptions.Updatable | ResultSetOptions.Scrollable))
                    {
                        Reporting.Logger.DebugEntry(GetType(), "SqlCeResultSet");
                        // Collects the first column of every Process row as a table number. Each
                        // number is later turned into a table name with MakeTableName.
                        foreach (SqlCeUpdatableRecord rec in r)
                        {
                            long id = r.GetInt64(0);
                            tabno.Add(id);
                        }
                        r.Close();
                    }
                    Reporting.Logger.DebugExit(GetType(), "SqlCeResultSet");
                }
            }
            catch (Exception)
            {
            }
            // get the record in each table
            try
            {
                // An exception in any table ends the whole loop. The error event names that table,
                // and the oldest date found in the tables read so far is still returned.
                foreach (long tab in tabno)
                {
                    SqlCeCommand c = _conn.CreateCommand();
                    try
                    {
                        tabName = CSqlCompactConn.MakeTableName(tab);
                        c.CommandText = tabName;

                        c.CommandType = CommandType.TableDirect;
                        // Reading through the PK index orders rows by key, so ReadAbsolute(0)
                        // returns the row with the lowest id. Its createDate is taken as the
                        // table's oldest; an empty table returns false and is skipped.
                        c.IndexName = "PK_" + tabName;
                        SqlCeResultSet r = c.ExecuteResultSet(ResultSetOptions.Updatable | ResultSetOptions.Scrollable);
                        try
                        {
                            Reporting.Logger.DebugEntry(GetType(), "SqlCeResultSet");
                            int j = r.GetOrdinal("createDate");
                            if (r.ReadAbsolute(0))
                            {
                                DateTime createDate = r.GetDateTime(j);
                                if (createDate < oldest)
                                {
                                    oldest = createDate;
                                }
                            }
                            r.Close();
                        }
                        finally
                        {
                            if (r != null) ((IDisposable)r).Dispose();
                        }
                        Reporting.Logger.DebugExit(GetType(), "SqlCeResultSet");
                    }
                    finally
                    {
                        if (c != null) ((IDisposable)c).Dispose();
                    }
                }
            }
            catch (Exception exc)
            {
                DatabaseErrorEventArgs ex = new DatabaseErrorEventArgs("read oldest record date", tabName, exc.Message);
                Reporting.OnDatabaseError(ex);
            }
            return oldest;
        }
        /// <summary>
        /// stores a number of records using ResultSet
        /// </summary>
        /// <param name="lPd">records in serialized form</param>
        /// <param name="myThreadId">thread id to access the temp table</param>
        public void StoreBulkMessages(List<PackedData> lPd, int myThreadId)
        {
            int tried = 0;
            // Nothing is written for an empty batch or when CSqlCompactConn does not allow writes.
            if (lPd.Count > 0 && CSqlCompactConn.Instance.DbWriteAllowed())
            {
                bool didResultSet;
                // At most two attempts are made. After a failed insert, BulkMove runs with okDone
                // false, which empties the temp table without copying it, so the retry starts from
                // an empty table. If both attempts fail, the batch is discarded from the temp
                // table.
                do
                {
                    tried++;
                    didResultSet = TestResultSet(myThreadId, lPd);
                    BulkMove(myThreadId, didResultSet);
                }
                while (!didResultSet && tried < 2);
            }
        }
        internal bool EmptyTable(string tabName)
        {
            bool result = false;
            // Any failure is swallowed, and the caller only sees false.
            string delCmd = "DELETE from " + tabName;
            try
            {
                ExecuteNonQuery(delCmd);
                result = true;
            }
            catch (Exception)
            {
            }
            return result;
        }
        /// <summary>
        /// moves the sql-compact entries into permanent tables
        /// </summary>
        /// <param name="threadId">static table id for this thread</param>
        /// <param name="okDone">completed ok and source table should be emptied</param>
        internal void BulkMove(int threadId, bool okDone)
        {
            // we will move in a service-like environment with a static table in CE
            // to serve the insert operation
            string destTable = CSqlCompactConn.Instance.ProcessTable;
            string srcTable = CSqlCompactConn.Instance.GetTempTableName(threadId);  // for individual temp tables
            bool lockTookEffect = false;

            // The lock object is the first entry of PolledTables, not the destination table name.
            // It serializes callers that lock on that same object, and Monitor.Enter with ref
            // lockTookEffect makes sure Exit is called only if the lock was actually taken.
            string monTable = CSqlCompactConn.Instance.PolledTables[0];
            try
            {
                Monitor.Enter(monTable, ref lockTookEffect);   // WARNING: if we wait to long exceptions signalled to the producers...

                // tolerateError is false here. A failed insert (okDone false) therefore empties
                // the temp table, and copy errors are raised as database errors.
                BulkMove2(destTable, srcTable, okDone, false);
            }
            finally
            {
                if (lockTookEffect)
                    Monitor.Exit(monTable);
            }
        }
        /// <summary>
        /// Accepts nulls for either argument, so it can be called from a finally block after a
        /// partial setup. It logs the DebugExit that pairs with the caller's SqlCeResultSet
        /// DebugEntry, and disposal errors are only logged.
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
                    Reporting.Logger.DebugExit(GetType(), "SqlCeResultSet");
                }

                if (cmd != null)
                {
                    cmd.Dispose();
                }
            }
            catch (Exception exc)
            {
                Reporting.Logger.LogError(GetType(), string.Format("Dispose: {0}", exc));
            }
        }
        /// <summary>
        /// reads data from the permanent table
        /// </summary>
        public bool TakeBulk2(string appId, List<PackedData> lPd, string tabId)
        {
            bool retVal = false;
            // A null appId is treated as empty, so rows stored with an empty app id can be
            // claimed.
            if (appId == null)
		        appId = string.Empty;
            DateTime startTime;

            int myThreadId = Thread.CurrentThread.ManagedThreadId;
            int myProcessId = Process.GetCurrentProcess().Id;
            // The marker "processId-threadId" claims rows in the used column. ReleaseBulk rebuilds
            // it from the current thread, so it finds these rows only when called from the same
            // thread of the same process.
            string markerVal = string.Format("{0}-{1}", myProcessId, myThreadId);

            bool mustReconnect = false;
            // step records how far the result-set setup got (1 before, 2 while opening, 3 after).
            // Reconnect includes it in its log.
            int step = 1;

            bool lockTookEffect = false;
            // Locks on the tabId string itself. ReleaseBulk takes the same lock, so claiming and
            // releasing rows on one table do not interleave within this process.
            string monTable = tabId;
            try
            {
                Monitor.Enter(monTable, ref lockTookEffect);   // WARNING: if we wait to long exceptions signalled to the producers...

                startTime = DateTime.Now;

                Reporting.Logger.DebugEntry(GetType(), "TakeBulk");

                SqlCeCommand indexCommand = null;
                SqlCeResultSet rs = null;
                try
                {
                    string s = tabId;
                    indexCommand = new SqlCeCommand(s, _conn);
                    object[] mine = new object[2];   // only marked unused entries of ment appId
                    mine[0] = string.Empty;
                    mine[1] = appId;
                    indexCommand.CommandType = CommandType.TableDirect;
                    // define index on the temporary table - do NOT create the index on the table
                    // as it indexes the id - this is faster... Lock logic assigns all records
                    // in this table to a numeric range to find the right-ones (tm)
                    indexCommand.IndexName = "idxUA" + tabId;
                    // Seeks to the index entries whose key exactly matches (used = empty, appId).
                    // The loop below still re-checks both columns before claiming a row.
                    indexCommand.SetRange(DbRangeOptions.Match, mine, null);

                    {
                        int m = 0;  // number of fetched rows
                        int n = 0;  // total number of rows
                        step = 2;
                        rs = indexCommand.ExecuteResultSet(ResultSetOptions.Updatable | ResultSetOptions.Scrollable);
                        step = 3;
                        Reporting.Logger.DebugEntry(GetType(), "SqlCeResultSet");
                        rs.GetOrdinal("id");
                        int appidOrd = rs.GetOrdinal("appId");
                        int usedOrd = rs.GetOrdinal("used");
                        int data1Ord = rs.GetOrdinal("data1");
                        int data2Ord = rs.GetOrdinal("data2");
                        int fnNameOrd = rs.GetOrdinal("fnName");
                        foreach (SqlCeUpdatableRecord rec in rs)
                        {
                            string sofar = rs.GetString(usedOrd);
                            string app = rs.GetString(appidOrd);
                            if (sofar.Length == 0 &&
                                app.Equals(appId))
                            {
                                rs.SetString(usedOrd, markerVal);
                                PackedData pd = new PackedData();
                                pd.AppId = appId;
                                pd.FunctionName = rs.GetString(fnNameOrd);
                                long dataLen = 0;
                                int dataOrd = data1Ord;
                                if (rs.IsDBNull(data1Ord))
                                {
                                    dataOrd = data2Ord;
                                }
                                // A first GetBytes call with a null buffer returns the field
                                // length, which sizes the array. A second call copies the bytes;
                                // for example, a 9000-byte payload in data2 gives dataLen 9000 and
                                // one copy of 9000 bytes.
                                dataLen = rs.GetBytes(dataOrd, 0, null, 0, 0);
                                pd.Data = new byte[dataLen];
                                rs.GetBytes(dataOrd, 0, pd.Data, 0, (int) dataLen);
                                lPd.Add(pd);
                                // Update writes the marker back for the current row, which keeps
                                // other readers from claiming it.
                                rs.Update();
                                m++;
                            }
                            n++;
                            // Stops after 50 claimed rows to keep the number of row locks held by
                            // the updatable result set bounded. For example, 120 matching rows are
                            // taken by three calls: 50, 50 and then 20.
                            if (m == 50)  // need to batch to avoid lock overflow
                            {
                                break;
                            }
                        }
                    }
                    // True means the scan finished or hit the batch limit. lPd may still be empty
                    // when no rows match.
                    retVal = true;
                }
                catch (SqlCeException ex)
                {
                    foreach (SqlCeError err in ex.Errors)
                    {
                        // These are the out-of-memory and out-of-storage codes named in the
                        // comment. They trigger a reconnect instead of an error event, and the
                        // method then returns false.
                        if (err.NativeError == /*SqlCeErrorCode.OutOfMemory*/ 25155 ||
                            err.NativeError == /*SqlCeErrorCode.OutOfStorage*/25122)
                        {
                            mustReconnect = true;
                        }
                    }
                    if (!mustReconnect)
                    {
                        DatabaseErrorEventArgs e = new DatabaseErrorEventArgs("TakeBulk", tabId, ex.Message);
                        Reporting.OnDatabaseError(e);
                    }
                }
                catch (Exception exc)
                {
                    DatabaseErrorEventArgs ex = new DatabaseErrorEventArgs("TakeBulk", tabId, exc.Message);
                    Reporting.OnDatabaseError(ex);
                }
                finally
                {
                    // Runs before the lock is released, so the result set and its row locks are
                    // gone before another thread can enter for this table.
                    DisposeResultSetAndCommand(rs, indexCommand);
                    Reporting.Logger.DebugExit(GetType(), "TakeBulk " + DebugSeconds(startTime) + " Msgs: " + lPd.Count.ToString());
                }
            }
            finally
            {
                if (lockTookEffect)
                    Monitor.Exit(monTable);
            }
            if (mustReconnect)
            {
                // The connection is replaced only after the result set is disposed and the lock is
                // released.
                Reconnect("TakeBulk_" + step.ToString());  // need to do this outside of the try-catch
            }
            return retVal;
        }

        /// <summary>
        /// works quite like the read-bulk method but instead marks the items with
        /// the application id and the thread/process id from problem-analysis
        /// </summary>
        /// <param name="numRecords">number of records to release</param>
        /// <param name="sentOk">commit or rollback</param>
        /// <param name="tabId">table holding the marked records</param>
        public void ReleaseBulk(int numRecords, bool sentOk, string tabId)
        {
            // answered messages -> delete
            string s = string.Empty;
            // Holds the affected row count, which is compared with numRecords after the statement
            // runs.
            int numDonex = 0;
            int myThreadId = Thread.CurrentThread.ManagedThreadId;
            int myProcessId = Process.GetCurrentProcess().Id;
            string markerVal = string.Format("{0}-{1}", myProcessId, myThreadId);
            try
            {
                // On success, the rows this thread claimed are deleted. Otherwise they are
                // unclaimed by resetting used to an empty string, so a later TakeBulk2 can pick
                // them up again.
                if (sentOk)
                {
                    s = "DELETE from " + tabId + " where used = '" + markerVal + "'";
                }
                else
                {
                    s = "update " + tabId + " set used = '' where used = '" + markerVal + "'";
                }
                bool lockTookEffect = false;
                string monTable = tabId;
                try
                {
                    Monitor.Enter(monTable, ref lockTookEffect);   // WARNING: if we wait to long exceptions signalled to the producers...
                    DateTime startTime = DateTime.Now;
                    Reporting.Logger.DebugEntry(GetType(), "ReleaseBulk");

                    try
                    {
                        numDonex = ExecuteNonQuery(s);
                    }
                    catch (Exception ex)
                    {
                        DatabaseErrorEventArgs e = new DatabaseErrorEventArgs("release bulk", s, ex.Message);
                        Reporting.OnDatabaseError(e);
                    }
                    Reporting.Logger.DebugExit(GetType(), "ReleaseBulk " + DebugSeconds(startTime));
                }
                finally
                {
                    if (lockTookEffect)
                        Monitor.Exit(monTable);
                }
                // A count mismatch is logged only for deletes. An unclaim that touches a different
                // number of rows than expected is not reported.
                if (numDonex != numRecords)
                {
                    if (sentOk)
                    {
                        Reporting.Logger.LogError(GetType(), string.Format("deleted {0} rows instead of {1}", numDonex, numRecords));
                    }
                }
            }
            catch (Exception exc)
            {
                DatabaseErrorEventArgs ex = new DatabaseErrorEventArgs("release bulk", s, exc.Message);
                Reporting.OnDatabaseError(ex);
            }
        }
        /// <summary>
        /// stores a number of records using ResultSet
        /// </summary>
        /// <param name="threadId">thread id to access the temp table</param>
        /// <param name="lPd">records in serialized form</param>
        private bool TestResultSet(int threadId, List<PackedData> lPd)
        {
            bool result = false;
            bool mustReconnect = false;
            Reporting.Logger.DebugEntry(GetType(), "TestResultSet");
            SqlCeCommand indexCommand = null;
            SqlCeResultSet rs = null;
            int step = 1;
            try
            {
                // Inserts into this thread's own temp table rather than the process table, so
                // concurrent producers do not contend on the same table during the insert.
                string tabName = CSqlCompactConn.Instance.GetTempTableName(threadId);
                indexCommand = new SqlCeCommand(tabName, _conn);
                indexCommand.CommandType = CommandType.TableDirect;
                step = 2;
                // TableDirect with an updatable result set inserts rows through CreateRecord and
                // Insert without building SQL text.
                rs = indexCommand.ExecuteResultSet(ResultSetOptions.Updatable);
                step = 3;
                Reporting.Logger.DebugEntry(GetType(), "SqlCeResultSet");
                rs.Read();
                int tooLong = 0;
                foreach (PackedData p in lPd)
                {
                    SqlCeUpdatableRecord rec = rs.CreateRecord();
                    // Column ordinals follow CreateTable. Ordinal 0 is the identity id and is left
                    // for the database to fill.
                    rec.SetDateTime(1, DateTime.Now);
                    rec.SetString(2, p.AppId);
                    rec.SetString(3, p.FunctionName);
                    // data1 is varbinary(8000). A 9000-byte payload therefore goes to the image
                    // column data2 and is counted in tooLong, while an 8000-byte payload still
                    // fits data1.
                    if (p.Data.Length > 8000)
                    {
                        rec.SetBytes(5, 0, p.Data, 0, p.Data.Length);
                        tooLong++;
                    }
                    else
                    {
                        rec.SetBytes(4, 0, p.Data, 0, p.Data.Length);
                    }
                    // An empty used value marks the row as unclaimed. BulkMove2 also resets used
                    // to an empty string when copying.
                    rec.SetString(6, string.Empty);
                    rs.Insert(rec, DbInsertOptions.PositionOnInsertedRow);
                }
                result = true;
                Reporting.Logger.LogDebug(GetType(), string.Format("{0} records stored, {1} long", lPd.Count, tooLong));
            }
            catch (SqlCeException ex)
            {

                foreach (SqlCeError err in ex.Errors)
                {
                    // This tests the NativeError of each err in the loop.
                    if (err.NativeError == /*SqlCeErrorCode.OutOfMemory*/ 25155 ||
                        err.NativeError == /*SqlCeErrorCode.OutOfStorage*/25122)
                    {
                        mustReconnect = true;
                    }
                }
                if (!mustReconnect)
                {
                    Reporting.Logger.LogError(GetType(), ex.ToString());
                }
            }
            catch (Exception exc)
            {
                // Non-database exceptions are logged only at debug level. The method still returns
                // false, which makes StoreBulkMessages retry.
                Reporting.Logger.LogDebug(GetType(), exc.ToString());
            }
            finally
            {
                DisposeResultSetAndCommand(rs, indexCommand);
                Reporting.Logger.DebugExit(GetType(), "TestResultSet");
            }
            if (mustReconnect)
            {
                Reconnect("TestResultSet_" + step.ToString());  // need to do this outside of the try catch
            }

            return result;
        }
        private void DropTempTableIfExists(string tabName)
        {
            // drop the results table and recreate for the next load
            string dropTab = "DROP table " + tabName;
            // A failure, for example because the table is missing, is ignored.
            try
            {
                ExecuteNonQuery(dropTab);
            }
            catch (Exception)
            {
            }
        }
        private int ExecuteNonQuery(string sqlCmd)
        {
            bool cmdOk = false;
            int numx = 0;
            int tried = 0;
            // Allows at most two attempts. After an out-of-memory or out-of-storage error on the
            // first attempt, it reconnects and runs the command again on the new connection. Any
            // other error, or a second failure, is rethrown to the caller.
            while (tried < 2 && !cmdOk)
            {
                try
                {
                    tried++;
                    using (SqlCeCommand cmd = _conn.CreateCommand())
                    {
                        cmd.CommandText = sqlCmd;
                        Reporting.Logger.LogDebug(GetType(), sqlCmd);
                        numx = cmd.ExecuteNonQuery();
                        cmdOk = true;
                    }
                }
                catch (SqlCeException ex)
                {
                    // out of memory (25155) and out of storage (25122) leave the connection
                    // in a quasi-hanging state: reconnect and retry once
                    bool mustReconnect = false;
                    bool willRetry = tried < 2;
                    if (ex.Errors != null)
                    {
                        foreach (SqlCeError err in ex.Errors)
                        {
                            if (err.NativeError == /*SqlCeErrorCode.OutOfMemory*/25155 ||
                                err.NativeError == /*SqlCeErrorCode.OutOfStorage*/25122)
                            {
                                if (willRetry)
                                    mustReconnect = true;
                            }
                        }
                    }
                    if (mustReconnect)
                    {
                        Reconnect("ExecuteNonQuery");
                    }
                    else
                    {
                        throw;
                    }
                }
            }
            // Returns the number of rows the successful execution affected.
            return numx;
        }
        /// <summary>
        /// database connection was broken due to memory or space issues
        /// </summary>
        private void Reconnect(string fnName)
        {
            Reporting.Logger.LogError(GetType(), string.Format("{0}: must reconnect - uncommitted data will be lost", fnName));

            // refresh my connection to db
            try
            {
                // With a null _conn, Close throws, and the exception is only logged. The
                // "reconnected" message below is written whether or not reopening succeeded.
                _conn.Close();
                _conn.Dispose();
                _conn = new SqlCeConnection(CSqlCompactConn.ConnectionString);
                _conn.Open();
            }
            catch (Exception exc)
            {
                Reporting.Logger.LogError(GetType(), string.Format("Reconnect: {0}", exc));
            }
            Reporting.Logger.LogInfo(GetType(), "reconnected");
        }
        private void BulkMove2(string destTable, string tabName, bool okDone, bool tolerateError)
        {
            string insCmd = string.Empty;
            try
            {
                Reporting.Logger.LogDebug(GetType(), "-> BulkMove");
                // okDone copies every temp row into destTable with used reset to empty, making
                // them claimable. Cleanup then depends on both flags: copy and empty (okDone);
                // empty only (not okDone, not tolerated); untouched (not okDone, tolerated).
                if (okDone)
                {
                    insCmd = "INSERT into " + destTable + " (createDate, fnName, appId, data1, data2, used) select createDate, fnName, appId, data1, data2, '' from " + tabName;
                    // If the insert throws, control jumps to the catch and the emptying is
                    // skipped, so the temp rows stay where they are.
                    ExecuteNonQuery(insCmd);
                }
                if (!tolerateError || okDone)  // temp tables are forcibly emptied without feedback
                {
                    EmptyTable(tabName);
                }
            }
            catch (Exception exc)
            {
                if (!tolerateError)  // temp tables are forcibly emptied without feedback
                {
                    DatabaseErrorEventArgs ex = new DatabaseErrorEventArgs("bulk move", insCmd, exc.ToString());
                    Reporting.OnDatabaseError(ex);
                }
            }
            finally
            {
                Reporting.Logger.LogDebug(GetType(), "<- BulkMove");
            }
        }
        private string DebugSeconds(DateTime dtStart)
        {
            // Elapsed wall-clock seconds since dtStart, as a string for the debug exit logs.
            return (DateTime.Now - dtStart).TotalSeconds.ToString();
        }
    }
}
