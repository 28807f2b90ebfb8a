/*
 * Runs two pools of up to ten background threads each: senders that drain the in-memory target
 * queues and push packets through Sender, and resenders that retry messages parked in the local
 * SQL Server Compact database. ActivateSenders starts senders on demand; on the first call it
 * builds the thread array, creates one temp table per slot, clears orphaned tables and starts the
 * resenders. When a sender cannot deliver a batch, it stores the batch in the database and wakes
 * the resenders. Both pools share the manual-reset event _evStopped: while it is set, no thread is
 * started or restarted, and running loops leave at their next check. StopAllThreads flushes the
 * queues, sets the event, polls until every thread has ended, nulls both arrays so the next
 * activation rebuilds them, drops the temp tables and resets the event.
 */
#region using
using System;
using System.Collections.Generic;
using System.Threading;
#endregion

namespace Galtarix.Reporting.Integration
{
    internal class BgProcessing
    {
        // thread arrays
        private static Thread[] _senders = null;
        /// <summary>
        /// Each array has ten slots once built; a slot index is passed to its thread and, for
        /// senders, also selects that thread's temp table.
        /// </summary>
        private static Thread[] _reSenders = null;

        // thread sync objects
        private static string _lockSenders = "lockSenders";
        /// <summary>
        /// _lockSenders guards every read and replacement of _senders, and _lockResenders does the
        /// same for _reSenders.
        /// </summary>
        private static string _lockResenders = "lockResenders";

        // singleton
        private static BgProcessing _instance = new BgProcessing();
        /// <summary>
        /// Set only for the duration of StopAllThreads; threads poll it with WaitOne(0) and use
        /// WaitOne(timeout) as a sleep that ends early when a stop is signalled.
        /// </summary>
        private static ManualResetEvent _evStopped = new ManualResetEvent(false);
        // with access to thread activation functions
        private BgProcessing()
        {
        }
        /// <summary>
        /// A thread counts as running unless its state has the Unstarted or Stopped flag, so a
        /// thread that is sleeping or blocked in WaitSleepJoin still counts as running.
        /// </summary>
        private static bool ThreadRunning(System.Threading.ThreadState state)
        {
            bool bRunning = ((state & (ThreadState.Unstarted | ThreadState.Stopped)) == 0);
            return bRunning;
        }

        private static int StopThread(Thread th)
        {
            int rCode = 1;
            // A running thread yields 1 even if it ends during the join; the next polling pass
            // then sees it as stopped and counts 0.
            if (ThreadRunning(th.ThreadState))
            {
                try
                {
                    th.Join(100);
                }
                catch (ThreadStateException)
                {
                    // join threw exception, though thread is running
                }
            }
            else
            {
                // thread not running
                rCode = 0;
            }
            return rCode;
        }
        /// <summary>
        /// Order matters: queues are emptied before the stop is signalled, so senders can still
        /// deliver what was queued, and the event is reset only after all threads have ended and
        /// the tables are dropped.
        /// </summary>
        public static void StopAllThreads()
        {
            int iRunning = 0;
            int iRunning2 = 0;

            int iProcessID = System.Diagnostics.Process.GetCurrentProcess().Id;

            // let queues flush first
            TargetQueue.WaitTillQueuesEmpty();

            Logger.Instance.DebugEntry(typeof(BgProcessing), @"StopAllThreads");

            // signal to threads to exit at next opportunity
            _evStopped.Set();

            // wait for threads to exit normally
            do
            {
                // Each pass checks all slots of both pools under their locks. StopThread joins for
                // at most 100 ms per running thread, so with all twenty threads alive one pass
                // takes up to about two seconds, and the loop repeats until the summed count
                // reaches 0.
                lock (_lockSenders)
                {
                    iRunning = 0;
                    if (_senders != null)
                    {
                        foreach (Thread th in _senders)
                        {
                            iRunning += StopThread(th);
                        }
                    }
                }

                lock (_lockResenders)
                {
                    iRunning2 = 0;
                    if (_reSenders != null)
                    {
                        foreach (Thread th in _reSenders)
                        {
                            iRunning2 += StopThread(th);
                        }
                    }
                }
            }
            while (iRunning + iRunning2 > 0);
            

            // Nulling the arrays makes InitializeSenders and InitializeResenders rebuild them, and
            // recreate the temp tables, on the next activation.
            lock (_lockSenders)
            {
                // allow restart
                _senders = null;
            }
            lock (_lockResenders)
            {
                // allow restart
                _reSenders = null;
            }

            // delete temporary tables
            for (int i = 0; i < 10; ++i)
            {
                // Indices 0 to 9 match the temp tables created per sender slot in
                // InitializeSenders.
                CSqlCompactConn.Instance.DropTempTable(i);
            }
            
            _evStopped.Reset();

            Logger.Instance.DebugExit(typeof(BgProcessing), @"StopAllThreads");
        }

        /// <summary>
        /// Wants numMessages / 100 + 1 senders, capped at ten slots: 0 messages gives 1, 250 gives
        /// 3 (slots 0 to 2), 5000 gives 10. Only slots whose thread is not running are started, and
        /// the count of those is logged.
        /// </summary>
        public static void ActivateSenders(int numMessages)
        {
            int iNumSenders = numMessages / 100 + 1;
            int iStartSenders = 0;

            // This cheap check avoids the lock during shutdown; it is repeated under the lock
            // because the stop may be signalled while this thread waits for it.
            if (_evStopped.WaitOne(0))
            {
                return;
            }

            lock (_lockSenders)
            {
                if (_evStopped.WaitOne(0))
                {
                    return;
                }
                // InitializeSenders takes _lockSenders again, which the same thread may do because
                // Monitor locks are re-entrant. It also calls ActivateReSenders, which then takes
                // _lockResenders while _lockSenders is held.
                InitializeSenders();
                int i, j;
                for (i = 0; i < 10 && i < iNumSenders; ++i)
                {
                    // The slot index is boxed as the thread parameter; BgSender uses it as its
                    // sender id and temp table index.
                    j = i;
                    if (!ThreadRunning(_senders[i].ThreadState))
                    {
                        // A stopped Thread object cannot be started again, so a finished slot gets
                        // a fresh Thread. An Unstarted one from initialization is started as it
                        // is.
                        if ((_senders[i].ThreadState & ThreadState.Unstarted) == 0)
                        {
                            _senders[i] = new Thread(new ParameterizedThreadStart(BgSender));
                        }
                        _senders[i].Start(j);
                        ++iStartSenders;
                    }
                }
            }
            if (iStartSenders > 0)
            {
                // The reported total is the requested count, which can exceed the ten slots
                // actually available.
                Logger.Instance.LogDebug(typeof(BgProcessing), @"restarted " + iStartSenders + @" senders (total: " + iNumSenders + @")");
            }
        }
        /// <summary>
        /// Always aims at all ten resender slots. Here iStartResenders holds that target of 10, and
        /// iNumResenders counts the threads actually started.
        /// </summary>
        public static void ActivateReSenders()
        {
            int iNumResenders = 0;
            long iStartResenders = 0;

            if (_evStopped.WaitOne(0))
            {
                return;
            }

            iStartResenders = 10;

            lock (_lockResenders)
            {
                if (_evStopped.WaitOne(0))
                {
                    return;
                }
                InitializeResenders();
                for (int i = 0; i < 10 && i < iStartResenders; ++i)
                {
                    if (!ThreadRunning(_reSenders[i].ThreadState))
                    {
                        if ((_reSenders[i].ThreadState & ThreadState.Unstarted) == 0)
                        {
                            _reSenders[i] = new Thread(new ParameterizedThreadStart(BgResender));
                        }
                        _reSenders[i].Start(i);
                        ++iNumResenders;
                    }
                }
            }
            if (iNumResenders > 0)
            {
                Logger.Instance.LogDebug(typeof(BgProcessing), @"restarted " + iNumResenders + @" resenders (total: " + iStartResenders + @")");
            }
        }

        /// <summary>
        /// Builds the sender pool once per start cycle, when _senders is null. It creates the ten
        /// temp tables and then moves rows from every orphaned table's temp tables back into that
        /// table. After that it reconnects to receivers and starts the resenders. Callers already
        /// hold _lockSenders.
        /// </summary>
        private static void InitializeSenders()
        {
            int iProcessID = System.Diagnostics.Process.GetCurrentProcess().Id;
            CSqlCompactConn objConn;
            CSqlCompactClient objClient;

            lock (_lockSenders)
            {
                if (_senders == null)
                {
                    // singleton call
                    objConn = CSqlCompactConn.Instance;

                    Logger.Instance.DebugEntry(typeof(BgProcessing), "InitializeSenders");
                    _senders = new Thread[10];

                    objClient = new CSqlCompactClient();
                    for (int i = 0; i < 10; ++i)
                    {
		    		    // CreateTable logs a SqlCeException, such as an existing table, only at
		    		    // info level, so initialization continues.
		    		    objClient.CreateTable(i);
                        _senders[i] = new Thread(new ParameterizedThreadStart(BgSender));
                    }

                    // cleanup orphans!
                    foreach (string strTable in objConn.OrphanedTables)
                    {
                        // For each of the ten temp tables belonging to strTable, EmptyTempTables
                        // copies the rows into strTable with their claim cleared, empties the temp
                        // table and drops it unless strTable is the process table.
                        objClient.EmptyTempTables(strTable);
                    }

                    objClient.Close();

                    // try to connect to receivers if necessary
                    objConn.Reconnect();

                    // let senders also resend (e.g. to activate the sender receiver connection)
                    ActivateReSenders();
                    Logger.Instance.DebugExit(typeof(BgProcessing), "InitializeSenders");
                }
            }
        }
        private static void InitializeResenders()
        {
            lock (_lockResenders)
            {
                if (_reSenders == null)
                {
                    Logger.Instance.DebugEntry(typeof(BgProcessing), @"InitializeResenders");
                    _reSenders = new Thread[10];
                    for (int i = 0; i < 10; ++i)
                    {
                        _reSenders[i] = new Thread(new ParameterizedThreadStart(BgResender));
                    }
                    Logger.Instance.DebugExit(typeof(BgProcessing), @"InitializeResenders");
                }
            }
        }
        /// <summary>
        /// Returns true whenever no exception occurs, including when the sender is not enabled; in
        /// that case SendBulk is skipped and the messages are still counted as sent. Any exception
        /// yields false, and the caller then parks the batch.
        /// </summary>
        private static bool SendBulkMessages(List<PackedData> lPd, string appId)
        {
            bool bResult = false;
            bool bEnabled = false;
            try
            {
                Sender snd = new Sender(appId);
                // appId in Process table might differ from access key
                bEnabled = snd.IsEnabled;
                if (bEnabled)
                {
                    snd.SendBulk(lPd);
                }
                bResult = true;
                Reporting.IncSentMessagesBy(lPd.Count);
            }
            catch (Exception)
            {
            }
            return bResult;
        }
        /// <summary>
        /// Sender loop for one slot. Each pass visits the target queues by index until IsQueue
        /// reports no queue. Any batch that was not sent is stored in this slot's temp table, and
        /// the resenders are woken. After three consecutive passes without messages, the thread
        /// ends; ActivateSenders starts a new one later. Between passes it sleeps 100 ms, or less
        /// if a stop is signalled. The loop also ends when the database connection is no longer
        /// open.
        /// </summary>
        private static void BgSender(Object obj)
        {
            Logger.Instance.DebugEntry(_instance.GetType(), @"BgSender " + AppDomain.GetCurrentThreadId());
            try
            {
                int iSenderId = (int)obj;
                int iProcessId = System.Diagnostics.Process.GetCurrentProcess().Id;
                string myFlag = iProcessId.ToString() + @"_" + iSenderId.ToString();
                CSqlCompactClient client = new CSqlCompactClient();
                int iNothingToDo = 0;

                // main thread message send loop
                while (_evStopped.WaitOne(0) == false && client.IsConnected())
                {
                    int iNoOfMessages = 0;
                    // target queue loop
                    for (int iQno = 0; TargetQueue.IsQueue(iQno); ++iQno)
                    {
                        List<PackedData> lPd = new List<PackedData>();

                        // sender may block for some time
                        string appId;
                        bool bCanSend = TargetQueue.CanSend(iQno, out appId);

                        // The third argument is 50 when the target can send and 1000 when it
                        // cannot, so GetPacket is called differently for targets that are not
                        // ready.
                        TargetQueue.GetPacket(iQno, lPd, bCanSend ? 50 : 1000);
                        int numUnits = lPd.Count;
                        if (numUnits > 0)
                        {
                            bool bSent = false;

                            if (bCanSend)
                            {
                                bSent = SendBulkMessages(lPd, appId);
                                TargetQueue.SetTargetStatus(iQno, bSent);
                            }
                            // This covers both a target that may not send and a send that threw,
                            // so a batch is never dropped on this path without being stored.
                            if (!bSent)
                            {
                                // decrement if resender will try and succeed
                                Reporting.IncSendErrorsBy(lPd.Count);
                                // StoreBulkMessages writes the batch into the temp table for
                                // iSenderId and then moves it into the shared process table, where
                                // BgResender picks it up.
                                client.StoreBulkMessages(lPd, iSenderId);
                                ActivateReSenders();
                            }
                            iNoOfMessages += numUnits;
                        }
                    }

                    if (iNoOfMessages == 0)
                    {
                        ++iNothingToDo;
                    }
                    else
                    {
                        iNothingToDo = 0;
                    }
                    // Example: passes yielding 0, 5, 0, 0, 0 messages make the counter go 1, 0, 1,
                    // 2, 3, and the thread exits after the last of these.
                    if (iNothingToDo == 3)
                    {
                        iNothingToDo = 0;
                        break; // three idle rounds in a row
                    }
                    _evStopped.WaitOne(100);
                }
                client.Close();
            }
            catch (Exception e)
            {
                Logger.Instance.LogError(_instance.GetType(), @"exception in BgSender: " + e.ToString());
            }
            Logger.Instance.DebugExit(_instance.GetType(), @"BgSender");
        }

        /// <summary>
        /// True only when the sender is enabled and Ping does not throw; a disabled sender gives
        /// false.
        /// </summary>
        private static bool PingOk(string appId)
        {
            bool bOk = false;
            try
            {
                Sender ping = new Sender(appId);
                if (ping.IsEnabled)
                {
                    ping.Ping();
                    bOk = true;
                }
            }
            catch (Exception)
            {
            }
            return bOk;
        }

        /// <summary>
        /// Resender loop. For each target queue that may send, it walks every polled table.
        /// TakeBulk2 claims up to 50 rows for the queue's app id; the rows are then sent and
        /// released, which deletes them if the send succeeded or clears their claim if it did not.
        /// Each success subtracts the batch from the send-error counter that BgSender raised. If
        /// nothing was sent in a pass, the thread waits up to 30 seconds; the wait ends early when
        /// a stop is signalled.
        /// </summary>
        private static void BgResender(Object obj)
        {
            int appSendingThread = Thread.CurrentThread.ManagedThreadId;
            CSqlCompactClient client = new CSqlCompactClient();
            Logger.Instance.DebugEntry(_instance.GetType(), @"BgResender " + AppDomain.GetCurrentThreadId());
            try
            {
                while (_evStopped.WaitOne(0) == false && client.IsConnected())
                {
                    int iNoOfTargets = 0;
                    bool bSent = false;

                    // target loop
                    for (int iQno = 0; _evStopped.WaitOne(0) == false && TargetQueue.IsQueue(iQno); ++iQno)
                    {
                        string appId = "";
                        if (TargetQueue.CanSend(iQno, out appId))
                        {
                            foreach (string tab in CSqlCompactConn.Instance.PolledTables)
                            {
                                List<PackedData> lPd = new List<PackedData>();
                                bool bSentSuccess = false;
                                bool bNoMoreMessages = false;
                                // Returns false on a database error. Rows flagged before that
                                // error keep this thread's flag, which is why a failed take is
                                // still released below.
                                bool bOk = client.TakeBulk2(appId, lPd, tab);
                                // Despite its name, bSentSuccess only records that rows were
                                // taken; the actual send result is stored in bNoMoreMessages.
                                bSentSuccess = (lPd.Count > 0);
                                if (bSentSuccess && _evStopped.WaitOne(0) == false)
                                {
                                    // send out zero or more messages!
                                    bNoMoreMessages = SendBulkMessages(lPd);
                                    TargetQueue.SetTargetStatus(iQno, bNoMoreMessages);
                                    if (bNoMoreMessages)
                                    {
                                        // subtract what we added just now
                                        Reporting.IncSendErrorsBy(-1 * lPd.Count);
                                    }
                                }
                                // If rows were taken but a stop was signalled, bNoMoreMessages
                                // stays false, so ReleaseBulk clears their flag and leaves them
                                // for a later run.
                                if (bSentSuccess || bOk == false)
                                {
                                    client.ReleaseBulk(lPd.Count, bNoMoreMessages, tab);
                                    if (bNoMoreMessages)
                                    {
                                        // One successful batch in the pass skips the 30-second
                                        // wait, so the thread keeps draining while sends succeed.
                                        bSent = true;
                                    }
                                    else
                                    {
                                        ++iNoOfTargets;
                                    }
                                }
                            }
                        }
                        else
                        {
                            ++iNoOfTargets;
                        }
                    }
                    if (!bSent)
                    {
                        _evStopped.WaitOne(30000); // half a minute sleep when nothing done (interruptable)
                    }
                }
                client.Close();
            }
            catch (Exception e)
            {
                Logger.Instance.LogError(_instance.GetType(), @"exception in BgResender: " + e.ToString());
            }
            Logger.Instance.DebugExit(_instance.GetType(), @"BgResender");
        }
        // reentrant sendbulk
        internal static bool SendBulkMessages(List<PackedData> lPd)
        {
            // Unlike the overload above, this version takes the app id from the packets and counts
            // them one by one. The try block also guards lPd[0]: an empty list throws inside the
            // try and yields false. BgResender only calls it with a non-empty list.
            bool bResult = false;
            bool bEnabled = false;
            Logger.Instance.DebugEntry(typeof(BgProcessing), @"SendBulkMessages");
            try
            {
                string appId = lPd[0].AppId;
                Sender snd = new Sender(appId);
                // appId in Process table might differ from access key
                bEnabled = snd.IsEnabled;

                if (bEnabled)
                {
                    snd.SendBulk(lPd);
                }
                bResult = true;
                for (int i = 0; i < lPd.Count; ++i)
                {
                    Reporting.IncSentMessages();
                }
            }
            catch (Exception)
            {
            }
            Logger.Instance.DebugExit(typeof(BgProcessing), @"SendBulkMessages");
            return bResult;
        }
    }
}
