/*
 * Tracks the tasks sent to one session process and lets a caller block until one of them finishes.
 * Add puts a task in the pending list, MarkTaskAsDone moves it to the done queue and wakes one
 * sleeping waiter, and WaitForTaskCompleted hands out done tasks one at a time. The pending list,
 * done queue and sleep counter are shared state, read and changed only while m_Mutex is held. The
 * semaphore carries wake-ups to blocked waiters. When the watched process exits,
 * BatchSessionProxyExited is raised with the session id.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Diagnostics;
using Galtarix.Server.Scheduler.Interface;
using System.Threading;

namespace Galtarix.Server.Scheduler
{
	internal class BatchSessionProxy
  {
    //
    // Event definition
    //
    public event BatchSessionProxyExitedEventHandler BatchSessionProxyExited;
    public delegate void BatchSessionProxyExitedEventHandler(object sender, int id);
    /// <summary>
    /// Forwards the process's Exited event with the session id added, so subscribers know which
    /// session ended.
    /// </summary>
    private void SessionProcess_Exited(object sender, EventArgs e)
    {
      if (BatchSessionProxyExited != null)
        BatchSessionProxyExited(this, m_SessionId);
    }

    //
    // local variables
    //
    private Semaphore m_Semaphore;
    private Mutex m_Mutex;
    /// <summary>
    /// Number of WaitForTaskCompleted callers currently blocked on the semaphore.
    /// </summary>
    private int m_ThreadSleepCounter;
    private SchedulerLogger m_Logger;
    private int m_ProcessID;
    private Process m_Process;
    private int m_SessionId = -1;

    //
    // Tasks that should be sent to the session
    //
    private List<InternalSchedulerTask> m_vTaskList;
    /// <summary>
    /// Finished tasks in completion order, handed out one per WaitForTaskCompleted call.
    /// </summary>
    private Queue<InternalSchedulerTask> m_vTaskDoneQueue;

    public BatchSessionProxy(int ProcessID, int SessionID)
    {
      m_Logger = SchedulerLogger.GetInstance();

      m_SessionId = SessionID;
      m_Mutex = new Mutex();
      // Starts unsignalled; each release wakes one counted waiting caller.
      m_Semaphore = new Semaphore(0, int.MaxValue);

      m_vTaskList = new List<InternalSchedulerTask>();
      m_vTaskDoneQueue = new Queue<InternalSchedulerTask>();

      m_ProcessID = ProcessID;

      m_Logger.LogSessionProxy(LogLevel.Debug, m_SessionId, string.Format(
        "Create BatchSessionProxy: ProcessID {0} SessionID {1}",
        ProcessID.ToString(), SessionID.ToString()));

      try
      {
        // If this lookup or the event hookup fails, the error is logged and a new exception is
        // thrown, so no proxy is created.
        m_Process = Process.GetProcessById(ProcessID);
        m_Process.EnableRaisingEvents = true;
        m_Process.Exited += new EventHandler(SessionProcess_Exited);
      }
      catch (System.Exception ex)
      {
        m_Logger.LogSessionProxy(LogLevel.Error, m_SessionId, "Could not access EnableRaiseEvents. Administration rights required. Message: " + ex.Message);
        throw new System.Exception("Could not run without administration rights");
      }
    }

    public void Add(InternalSchedulerTask oTask)
    {
      m_Mutex.WaitOne();
      m_vTaskList.Add(oTask);
      m_Mutex.ReleaseMutex();
      m_Logger.LogSessionProxy(LogLevel.Debug, m_SessionId, "Add Task with ID: " + oTask.TaskID.ToString());
    }

    internal void MarkTaskAsDone(InternalSchedulerTask oTask)
    {
      m_Mutex.WaitOne();
      if (!m_vTaskList.Remove(oTask))
      {
        m_Logger.LogSessionProxy(LogLevel.Warning, m_SessionId, "Remove task from task list failed.");
      }
      oTask.Data = null;
      m_vTaskDoneQueue.Enqueue(oTask);

      // A release is made only for a counted waiter, so a waiter is counted off before each
      // release.
      if (m_ThreadSleepCounter > 0)
      {
        m_ThreadSleepCounter--;
        m_Semaphore.Release(1);
      }
      m_Mutex.ReleaseMutex();
      m_Logger.LogSessionProxy(LogLevel.Debug, m_SessionId, "MarkTaskAsDone - ID: " + oTask.TaskID.ToString());
    }

    public InternalSchedulerTask WaitForTaskCompleted()
    {
      InternalSchedulerTask oTask = null;

      while (true)
      {
        // Each pass re-checks both collections, because a wake-up only means something changed.
        m_Mutex.WaitOne();
        
        if (m_vTaskDoneQueue.Count > 0)
        {
          oTask = m_vTaskDoneQueue.Dequeue();
        }
        else
        {
          // if there is no task in list return null
          if (m_vTaskList.Count == 0)
          {
            m_Mutex.ReleaseMutex();
            return null;
          }
        }

        if (oTask != null)
          break;

        TimeSpan timeout = new TimeSpan(0, 0, 30);
        m_ThreadSleepCounter++;

        // SignalAndWait releases the mutex and starts waiting in one step, so a MarkTaskAsDone
        // that runs in between cannot be missed. On success the mutex is not held, and the loop
        // takes it again at the top.
        if (!Mutex.SignalAndWait(m_Mutex, m_Semaphore, timeout, false))
        {
          // On timeout, this waiter uncounts itself and gets a new task whose ErrorCode is
          // EXECUTIONTIMEOUT and whose ids are -1.
          m_Mutex.WaitOne();
          m_ThreadSleepCounter--;
          m_Mutex.ReleaseMutex();

          InternalSchedulerTask oEmptyTask = new InternalSchedulerTask(new SchedulerTask() { ErrorCode = eReturnCode.EXECUTIONTIMEOUT}, -1, -1, false, false);
          return oEmptyTask;
        }
      }

      m_Mutex.ReleaseMutex();
      return oTask;
    }

    public void CancelSession(List<InternalSchedulerTask> removedTasks)
    {
      try
      {
        m_Mutex.WaitOne();
        m_Logger.LogSessionProxy(LogLevel.Debug, m_SessionId, "CancelSession");

        foreach (InternalSchedulerTask task in removedTasks)
          m_vTaskList.Remove(task);
        // Once no task is pending, all sleepers are released together. Each one loops back and
        // returns a done task if there is one, otherwise null.
        if (m_vTaskList.Count == 0 && m_ThreadSleepCounter > 0)
        {
          m_Semaphore.Release(m_ThreadSleepCounter);
          m_ThreadSleepCounter = 0;
        }
      }
      catch (System.Exception ex)
      {
        m_Logger.LogSessionProxy(LogLevel.Warning, m_SessionId, ex.Message);
        throw ex;
      }
      finally
      {
        m_Mutex.ReleaseMutex();
      }
    }
  }
}
