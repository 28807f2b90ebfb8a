using System;
using System.Collections.Generic;
using System.Globalization;
using System.Threading;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler.Partitions
{
  public class BatchSessionManager
  {
    /// <summary>
    /// Access is serialized by _mutex, except in SessionCount and HasSessions, which read the count
    /// without it.
    /// </summary>
    private readonly Dictionary<int, BatchSession> _batchSessions;
    private int _nextSessionId;
    private readonly Mutex _mutex;
    private readonly SchedulerLogger _logger;

    private BatchSession InternalGetSessionById(int sessionId)
    {
      BatchSession session = null;
      _mutex.WaitOne();
      try
      {
        // The indexer throws for an unknown id rather than returning null, so the null checks in
        // callers are never reached.
        session = _batchSessions[sessionId];
      }
      catch (Exception ex)
      {
        _logger.LogSessionManager(LogLevel.Error, ex.Message);
        throw;
      }
      finally
      {
        _mutex.ReleaseMutex();
      }

      return session;
    }

    public BatchSessionManager()
    {
      _logger = SchedulerLogger.GetInstance();
      _logger.LogSessionManager(LogLevel.Debug, "Create BatchSessionManager");
      _batchSessions = new Dictionary<int, BatchSession>();
      _mutex = new Mutex();
    }

    /// <summary>
    /// Create a new session and returns the session id.
    /// </summary>
    /// <param name="processId">Process ID of the session </param>
    /// <returns>The session id</returns>
    public int CreateSession(int processId)
    {
      _logger.LogSessionManager(LogLevel.Debug, "Begin: CreateSession");
      _mutex.WaitOne();
      int sessionId;
      try
      {
        // Ids start at 0 and increase for the life of this manager. They are not reused after
        // CloseSession.
        sessionId = _nextSessionId++;
        var session = new BatchSession(processId, sessionId);
        _batchSessions.Add(sessionId, session);
        _logger.LogSessionManager(LogLevel.Info, "CreateSession, SessionID: " + sessionId.ToString(CultureInfo.InvariantCulture));
      }
      catch (Exception ex)
      {
        _logger.LogSessionManager(LogLevel.Error, ex.Message);
        throw;
      }
      finally
      {
        _mutex.ReleaseMutex();
      }
      _logger.LogSessionManager(LogLevel.Debug, "End: CreateSession");
      return sessionId;
    }

    /// <summary>
    /// Cancel the session with the ID sessionId. This method is called from the
    /// interface SchedulerService to cancel a session _before_ the session is
    /// closed. Cancel broadcasts a canceled event for all wait thread for tasks
    /// of the session.
    /// </summary>
    /// <param name="sessionId">ID of the session.</param>
    public void CancelSession(int sessionId, IEnumerable<InternalSchedulerTask> removedTasks)
    {
      try
      {
        BatchSession session = InternalGetSessionById(sessionId);
        _logger.LogSessionManager(LogLevel.Debug, "Begin: Cancel Session with ID: " + sessionId.ToString(CultureInfo.InvariantCulture));

        if (session != null)
        {
          // The session is used outside the manager mutex, so a concurrent CloseSession may
          // dispose it during this call.
          session.CancelSession(removedTasks);
        }
        _logger.LogSessionManager(LogLevel.Info, "Session Canceled, ID: " + sessionId.ToString(CultureInfo.InvariantCulture));
      }
      catch (Exception ex)
      {
        _logger.LogSessionManager(LogLevel.Error, ex.Message);
        throw;
      }
    }

    /// <summary>
    /// Close a session. 
    /// - block mutex
    /// - call Dispose of the session ( Release waithandles; just to be save BISClean...)
    /// - delete session from sessions hash
    /// - release mutex
    /// </summary>
    /// <param name="sessionId">Id of the session.</param>
    public void CloseSession(int sessionId)
    {
      _mutex.WaitOne();
      try
      {
        _logger.LogSessionManager(LogLevel.Debug, "Begin: Close Session with ID: " + sessionId.ToString(CultureInfo.InvariantCulture));
        BatchSession session = _batchSessions[sessionId];

        // The session is removed before Dispose, so if Dispose throws it is already unreachable
        // and is not disposed again.
        _batchSessions.Remove(sessionId);
        session.Dispose();
      }
      catch (Exception ex)
      {
        _logger.LogSessionManager(LogLevel.Error, ex.Message);
        throw;
      }
      finally
      {
        _mutex.ReleaseMutex();
        // The End entry is logged even when closing failed, for example for an unknown id.
        _logger.LogSessionManager(LogLevel.Debug, "End: Close Session with ID: " + sessionId.ToString(CultureInfo.InvariantCulture));
      }
    }

    /// <summary>
    /// Add a new task to the managed session
    /// </summary>
    /// <param name="task">The new task</param>
    public void AddTask(InternalSchedulerTask task)
    {
      try
      {
        BatchSession session = InternalGetSessionById(task.SessionID);
        session.Add(task);
      }
      catch (Exception ex)
      {
        _logger.LogSessionManager(LogLevel.Error, ex.Message);
        throw;
      }
    }

    public void MarkTaskAsDone(InternalSchedulerTask task)
    {
      try
      {
        BatchSession session = InternalGetSessionById(task.SessionID);
        session.MarkTaskAsDone(task);
      }
      catch (Exception ex)
      {
        _logger.LogSessionManager(LogLevel.Error, "MarkTaskAsDone: " + ex.Message);
        throw;
      }

    }

    /// <summary>
    /// This method is called from the EndTask method of the SchedulerService
    /// interface. It waits until the next task is done. It throws if a the waiting
    /// is canceled by the administrator.
    /// </summary>
    /// <param name="sessionId">The sessionId of the calling task.</param>
    /// <returns>Task data</returns>
    public InternalSchedulerTask WaitForTaskCompleted(int sessionId)
    {
      try
      {
        BatchSession session = InternalGetSessionById(sessionId);
     
        _logger.LogSessionManager(LogLevel.Debug, "Session " + sessionId.ToString(CultureInfo.InvariantCulture) + " WaitForTaskCompleted - Start");
        // This blocks without holding the manager mutex, so other sessions can be created, used
        // and closed while it waits.
        InternalSchedulerTask task = session.WaitForTaskCompleted();
        _logger.LogSessionManager(LogLevel.Debug, "Session " + sessionId.ToString(CultureInfo.InvariantCulture) + " WaitForTaskCompleted - End");
        return task;
      }
      catch (Exception ex)
      {
        _logger.LogSessionManager(LogLevel.Error, ex.Message);
        throw;
      }
    }

    public bool IsValidSessionId(int sessionId)
    {
      _mutex.WaitOne();
      try
      {
        return _batchSessions.ContainsKey(sessionId);
      }
      finally
      {
        _mutex.ReleaseMutex();
      }
    }

    public int SessionCount()
    {
      return _batchSessions.Count;
    }

      public bool HasSessions
      {
          get
          {
              return _batchSessions.Count > 0;
          }
      }

    internal BatchSession GetSessionById(int sessionId)
    {
      return InternalGetSessionById(sessionId);
    }
  }
}
