using System;
using System.Collections.Generic;
using System.Threading;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// The BatchSessionManager is an interface to the proxies for the batch processing session.
    /// </summary>
    public class BatchSessionManager
    {
        #region members

        // Dictionary for session proxies (key -> SessionID, Value -> Proxy instance)
        private Dictionary<int, BatchSessionProxy> m_vBPProxies;
        // Next SessionID to assign for new creation request
        private int m_NextSessionID;
        // Mutex for exclusive access to internal data (make class thread safe)
        private Mutex m_Mutex;
        private SchedulerLogger m_Logger = SchedulerLogger.GetInstance();

        #endregion

        #region privtae methods

        // Helper to get the proxy instance
        private BatchSessionProxy InternalGetProxyByID(int SessionID)
        {
            BatchSessionProxy Proxy = null;
            m_Mutex.WaitOne();
            try
            {
                // An unknown ID throws KeyNotFoundException, which is logged and rethrown, so
                // callers never get a null proxy back.
                Proxy = m_vBPProxies[SessionID];
            }
            catch (Exception ex)
            {
                m_Logger.LogSessionManager(LogLevel.ERROR, ex.Message);
                throw;
            }
            finally
            {
                m_Mutex.ReleaseMutex();
            }
            return Proxy;
        }

        #endregion

        #region public methods

        /// <summary>
        /// Ctor, initializes this instance.
        /// </summary>
        public BatchSessionManager()
        {
            m_Logger.LogSessionManager(LogLevel.TRACE, "Create BatchSessionManager");
            m_vBPProxies = new Dictionary<int, BatchSessionProxy>();
            m_Mutex = new Mutex();
        }

        /// <summary>
        /// Creates a new batch processing session.
        /// </summary>
        /// <param name="ProcessID">Process-ID of calling instance.</param>
        /// <returns>Unique session ID</returns>
        public int CreateSession(int ProcessID)
        {
            m_Logger.LogSessionManager(LogLevel.TRACE, "Begin: CreateSession");
            int retVal;
            m_Mutex.WaitOne();
            try
            {
                // IDs start at 0 and are never reused within this instance; after Int32.MaxValue
                // they wrap around to negative values, and Add throws on a duplicate.
                retVal = m_NextSessionID++;
                BatchSessionProxy Proxy = new BatchSessionProxy(ProcessID, retVal);
                m_vBPProxies.Add(retVal, Proxy);
                m_Logger.LogSessionManager(LogLevel.DEBUG, "CreateSession, SessionID: " + retVal.ToString());
            }
            catch (Exception ex)
            {
                m_Logger.LogSessionManager(LogLevel.ERROR, ex.Message);
                throw;
            }
            finally
            {
                m_Mutex.ReleaseMutex();
            }
            m_Logger.LogSessionManager(LogLevel.TRACE, "End: CreateSession");
            return retVal;
        }

        /// <summary>
        /// Cancels all tasks in the given session.
        /// </summary>
        /// <param name="SessionID">Unique Session ID.</param>
        /// <param name="removedTasks">List of removed tasks</param>
        public void CancelSession(int SessionID, List<InternalSchedulerTask> removedTasks)
        {
            try
            {
                BatchSessionProxy Proxy = this.InternalGetProxyByID(SessionID);
                m_Logger.LogSessionManager(LogLevel.TRACE, "Begin: Cancel Session with ID: " + SessionID.ToString());
                // The null check never matches, because the lookup throws for an unknown ID.
                if (Proxy != null) Proxy.CancelSession(removedTasks);
                m_Logger.LogSessionManager(LogLevel.DEBUG, "Session Canceled, ID: " + SessionID.ToString());
            }
            catch (Exception ex)
            {
                m_Logger.LogSessionManager(LogLevel.ERROR, ex.Message);
                throw;
            }
        }

        /// <summary>
        /// Closes the given session.
        /// </summary>
        /// <param name="SessionID">Unique Session ID.</param>
        public void CloseSession(int SessionID)
        {
            m_Mutex.WaitOne();
            try
            {
                m_Logger.LogSessionManager(LogLevel.TRACE, "Begin: Close Session with ID: " + SessionID.ToString());
                // Removing an unknown ID does nothing and does not throw. Tasks still queued in
                // the proxy are not cancelled here.
                m_vBPProxies.Remove(SessionID);
            }
            catch (Exception ex)
            {
                m_Logger.LogSessionManager(LogLevel.ERROR, ex.Message);
                throw;
            }
            finally
            {
                m_Mutex.ReleaseMutex();
                m_Logger.LogSessionManager(LogLevel.TRACE, "End: Close Session with ID: " + SessionID.ToString());
            }

        }

        /// <summary>
        /// Adds a new to the end of the session to the session FIFO queue.
        /// </summary>
        /// <param name="oTask">Task to add to the session FIFO.</param>
        public void AddTask(InternalSchedulerTask oTask)
        {
            try
            {
                BatchSessionProxy Proxy = null;
                // The task's SessionID must refer to an open session, otherwise the lookup throws.
                Proxy = this.InternalGetProxyByID(oTask.SessionID);
                Proxy.Add(oTask);
            }
            catch (Exception ex)
            {
                m_Logger.LogSessionManager(LogLevel.ERROR, ex.Message);
                throw;
            }
        }

        /// <summary>
        /// Should ba called after task processing is done.
        /// </summary>
        /// <param name="oTask">Task that produces an log entry.</param>
        public void MarkTaskAsDone(InternalSchedulerTask oTask)
        {
            try
            {
                BatchSessionProxy Proxy = null;
                Proxy = this.InternalGetProxyByID(oTask.SessionID);
                Proxy.MarkTaskAsDone(oTask);
            }
            catch (Exception ex)
            {
                m_Logger.LogSessionManager(LogLevel.ERROR, "MarkTaskAsDone: " + ex.Message);
                throw;
            }
        }

        /// <summary>
        /// Wait until the next task was processed. The FIFO is built to ensure that the 
        /// x-th WaitForTaskCompleted() returns the x-th MarkTaskAsDone()
        /// </summary>
        /// <param name="SessionID">Session ID</param>
        /// <returns>The next completed Task</returns>
        public InternalSchedulerTask WaitForTaskCompleted(int SessionID)
        {
            try
            {
                BatchSessionProxy Proxy = null;
                Proxy = this.InternalGetProxyByID(SessionID);
                m_Logger.LogSessionManager(LogLevel.TRACE, "Session "+ SessionID.ToString()
                    +" WaitForTaskCompleted - Start");
                // Blocks outside m_Mutex, so other sessions and the completion calls can go ahead
                // while this call waits.
                InternalSchedulerTask retVal = Proxy.WaitForTaskCompleted();
                m_Logger.LogSessionManager(LogLevel.TRACE, "Session " + SessionID.ToString()
                    + " WaitForTaskCompleted - End");
                return retVal;
            }
            catch (Exception ex)
            {
                m_Logger.LogSessionManager(LogLevel.ERROR, ex.Message);
                throw;
            }
        }

       /// <summary>
       /// Checks if a session with the given Id exists 
       ///</summary>
       /// <param name="SessionID">Session ID</param>
       /// <returns>true, if a session with a such Id exists</returns>
        public bool IsValidSessionID(int SessionID)
        {
            BatchSessionProxy Proxy = null;
            m_Mutex.WaitOne();
            try
            {
                // Unlike InternalGetProxyByID, this does not throw for an unknown ID.
                m_vBPProxies.TryGetValue(SessionID, out Proxy);
            }
            finally
            {
                m_Mutex.ReleaseMutex();
            }
            return null != Proxy;
        }

        /// <summary>
        /// Returns the count of active sessions.
        /// </summary>
        /// <returns>Session count.</returns>
        public int SessionCount()
        {
            // Read without the mutex, so the result may be stale while sessions are being created
            // or closed.
            return this.m_vBPProxies.Count;
        }

        /// <summary>
        /// True, if sessions are found.
        /// </summary>
        public bool HasSesssions
        {
            get
            {
                return this.m_vBPProxies.Count > 0;
            }
        }

        internal BatchSessionProxy GetSessionProxyById(int SessionID)
        {
            return InternalGetProxyByID(SessionID);
        }

        #endregion
    }
}
