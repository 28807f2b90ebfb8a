using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Diagnostics;
using System.Runtime.InteropServices;
using System.Threading;

using Galtarix.Mailroom.Application;

namespace Galtarix.Server.Scheduler.Interface
{
  /// <summary>
  /// Consume Scheduler Service class
  /// </summary>
  public class ConsumeSchedulerService
  {
    /// <summary>
    /// The channel is created once in the constructor and reused for every call; Deinitialize
    /// closes the factory.
    /// </summary>
    private readonly ChannelFactory<IScheduler> _factory;
    private readonly IScheduler _myScheduler;

    private Thread _mAsyncWaitThread;
    private Queue<SchedulerTask> _mTaskQueue;
    private Mutex _mTaskQueueMutex;
    private Semaphore _mWaitSemaphore;
    private int _mThreadSleepCounter;
    private bool _mBWaitForSingleTaskOnly;
    private volatile bool _mBNoMoreTasks;
    private bool _mBThreadIsReceiving;
    /// <summary>
    /// -1 marks that no session is open; CreateSession and CloseSession check it.
    /// </summary>
    private int _sessionId = -1;


    /// <summary>
    /// construction
    /// </summary>
    public ConsumeSchedulerService()
    {
      try
      {
        // init scheduler service:
        int port = Configuration.Instance.RegistryKeySchedulerPort;
        // Without security, over local TCP; the 24-hour receive timeout allows long blocking waits
        // for task completion.
        NetTcpBinding b = new NetTcpBinding(SecurityMode.None)
        {
            ReceiveTimeout = new TimeSpan(24, 0, 0),
            SendTimeout = new TimeSpan(0, 10, 0)
        };

        Uri u = new Uri("net.tcp://localhost:" + port.ToString() + "/SchedulerSessionPipe");

        EndpointAddress uau = new EndpointAddress(u);
        this._factory = new ChannelFactory<IScheduler>(b, uau);
        this._myScheduler = this._factory.CreateChannel();
      }
      catch(FaultException e)
      {
        // Faults are rewrapped as plain exceptions so callers need no WCF types; every method
        // below does the same.
        throw new Exception(e.Message, e);
      }
    }


    #region public methods and functions
    /// <summary>
    /// exposed DLL-Import to give own reference to scheduler session.
    /// </summary>
    /// <returns>thread id of the calling thread</returns>
    [DllImport("Kernel32", EntryPoint = "GetCurrentThreadId", ExactSpelling = true)]
    public static extern int GetCurrentThreadId();

    public int SessionID
    {
      get { return _sessionId; }
    }


    /// <summary>
    /// create a new scheduling session
    /// </summary>
    public void CreateSession(string projectName)
    {
      // Only one session per instance; CloseSession resets the id to -1 so a new one can be
      // created.
      if(this._sessionId != -1)
      {
        throw new Exception("ConsumeSchedulerService::CreateSession: Session already created. Cannot be created twice");
      }

      try
      {
        int processId = Process.GetCurrentProcess().Id;
        // The native thread id is sent instead of the managed one, matching the id used by
        // Initialize and Deinitialize.
        int threadId = GetCurrentThreadId();

        this._sessionId = this._myScheduler.CreateSession(projectName, processId, threadId);
      }
      catch(FaultException e)
      {
        throw new Exception(e.Message, e);
      }
    }


    /// <summary>
    /// close the current session, but the registered documents will still be processed
    /// use this whenever a session is not needed anymore
    /// </summary>
    public void CloseSession()
    {
      if(this._sessionId == -1)
      {
        throw new Exception("ConsumeSchedulerService::CloseSession: Session already closed or never opened.");
      }

      try
      {
        this._myScheduler.CloseSession(this._sessionId);
        // The id is reset only after the service call succeeds, so a failed close leaves the
        // session marked open.
        this._sessionId = -1;
      }
      catch(FaultException e)
      {
        throw new Exception(e.Message, e);
      }
    }


    /// <summary>
    /// cancel the current session, the registered documents will not be processed anymore
    /// use this to stop a session immediately
    /// </summary>
    public void CancelSession()
    {
      if(this._sessionId == -1)
      {
        throw new Exception("ConsumeSchedulerService::CancelSession: Session already closed or never opened.");
      }

      try
      {
        // Unlike CloseSession, the session id stays set after cancelling.
        this._myScheduler.CancelSession(this._sessionId);
      }
      catch(FaultException e)
      {
        throw new Exception(e.Message, e);
      }
    }


    /// <summary>
    /// initialize the scheduler with parameters
    /// </summary>
    /// <param name="initSchedulerObject">the scheduler init object that stores all the relevant data</param>
    public void Initialize(InitSchedulerObject initSchedulerObject)
    {
      try
      {
        this._myScheduler.Initialize(initSchedulerObject, ConsumeSchedulerService.GetCurrentThreadId());
      }
      catch(FaultException e)
      {
        throw new Exception(e.Message, e);
      }
    }


    /// <summary>
    /// deinitialize the scheduler
    /// </summary>
    public void Deinitialize()
    {
      try
      {
        this._myScheduler.Deinitialize(ConsumeSchedulerService.GetCurrentThreadId());
        // After this the channel cannot be used again; a new instance is needed.
        this._factory.Close();
      }
      catch(FaultException e)
      {
        this._factory.Abort();
        throw new Exception(e.Message, e);
      }
    }


    /// <summary>
    /// set the current batch info
    /// </summary>
    /// <param name="oBatchStructureInfo">the batch structure information object</param>
    public void SetBatchInfo(BatchStructureInfo oBatchStructureInfo)
    {
      try
      {
        this._myScheduler.SetBatchInfo(oBatchStructureInfo, this._sessionId);
      }
      catch(FaultException e)
      {
        throw new Exception(e.Message, e);
      }
    }


    /// <summary>
    /// get the process partition infos
    /// </summary>
    public PartitionInfo[] GetPartitionInfos()
    {
      try
      {
        return this._myScheduler.GetPartitionInfos();
      }
      catch(FaultException e)
      {
        throw new Exception(e.Message, e);
      }
    }


    /// <summary>
    /// process a task with the scheduler
    /// </summary>
    /// <param name="oSchedulerTask">scheduler task object that stores all data for processing</param>
    public void ProcessTask(SchedulerTask oSchedulerTask)
    {
      try
      {
        this._myScheduler.ProcessTask(oSchedulerTask, this._sessionId);
      }
      catch(FaultException e)
      {
        throw new Exception(e.Message, e);
      }
    }


    /// <summary>
    /// wait for completion of a task
    /// </summary>
    /// <returns>null, if no registered tasks are left, else the registered, completed task is returned in: SchedulerTask</returns>
    public SchedulerTask WaitForTaskCompletion()
    {
      try
      {
        SchedulerTask returnTask;
        // Polls until a real result arrives; TimeoutRetry results are never returned to the
        // caller.
        do
        {
            // poll for new registered document
            returnTask = this._myScheduler.WaitForTaskCompletion(this._sessionId);

            // if none is registered any more, theres nothing left that we can do here
            if(returnTask == null)
            {
              return null;
            }

            // on a timeout, just retry to get documents
        } while(returnTask.ErrorCode == eReturnCode.TimeoutRetry);

        return returnTask;
      }
      catch(FaultException e)
      {
        throw new Exception(e.Message, e);
      }
    }


    public void SetExtractionPath(String path)
    {
      try
      {
        this._myScheduler.SetExtractionProcessPath(path);
      }
      catch(FaultException e)
      {
        throw new Exception(e.Message, e);
      }
    }


    public void SetBatchProcessingPath(String path)
    {
      try
      {
        this._myScheduler.SetBatchProcessingProcessPath(path);
      }
      catch(FaultException e)
      {
        throw new Exception(e.Message, e);
      }
    }


    /// <summary>
    /// Get SessionId
    /// </summary>
    public int GetSessionId()
    {
      return this._sessionId;
    }


    public int MaxUsedCores
    {
      get
      {
        try
        {
          return this._myScheduler.MaxUsedCores;
        }
        catch(FaultException e)
        {
          throw new Exception(e.Message, e);
        }
      }

      set
      {
        try
        {
          this._myScheduler.MaxUsedCores = value;
        }
        catch(FaultException e)
        {
          throw new Exception(e.Message, e);
        }
      }
    }


    /// <summary>
    /// starts an asynchronous wait loop for task completions. 
    /// The results can then be read with @link AsyncWaitForTaskCompletion.
    /// </summary>
    /// <param name="bReadSingleTask">if true, the wait loop will end after one task has completed. 
    /// If it is false, the loop will end when no processes are left, 
    /// meaning that the results have to be constantly read.</param>
    public void StartAsyncWaitThread(bool bReadSingleTask)
    {
      // Recreates the queue, mutex and semaphore on every start, so a running thread must be
      // stopped first.
      this._mBWaitForSingleTaskOnly = bReadSingleTask;

      this._mBNoMoreTasks = false;
      this._mTaskQueue = new Queue<SchedulerTask>();
      this._mTaskQueueMutex = new Mutex(false);
      // Maximum count 1: only one waiting reader is woken per release.
      this._mWaitSemaphore = new Semaphore(0, 1);
      this._mThreadSleepCounter = 0;
      this._mAsyncWaitThread = new Thread(AsyncThreadFunc)
      {
          Name = "AsyncWaitForTaskCompletion"
      };
      this._mAsyncWaitThread.Start(this);

    }


    /// <summary>
    /// Stops the asynchronous waiting thread, created with @link StartAsyncWaitThread
    /// </summary>
    public void StopAsyncWaitThread()
    {
      // The flag is set while the thread is blocked in a service call; aborting during that call
      // is refused.
      if(this._mBThreadIsReceiving) 
      {
        throw new Exception("StopAsyncWaitThread is not allowed with active communication");
      }

      if(this._mAsyncWaitThread.IsAlive) 
      {
        this._mAsyncWaitThread.Abort();
        this._mAsyncWaitThread.Join();
      }

      // These must be closed after the thread is done
      this._mTaskQueue = null;

      this._mTaskQueueMutex.Close();
      this._mTaskQueueMutex = null;

      this._mWaitSemaphore.Close();
      this._mWaitSemaphore = null;

      this._mAsyncWaitThread = null;
    }


    /// <summary>
    /// tries to read a task completion from the queue. 
    /// If there are no finished tasks in the queue, it sleeps until one is returned or milliseconds is passed
    /// </summary>
    /// <param name="milliseconds">
    /// maximum waiting time in ms. A value of 0 tests whether there is a finished task without blocking the thread,    
    /// a value of infinite  can be used to wait until there are finished tasks.</param>
    /// <param name="oTask">stores the finished task object when returning true, else null if end of thread is reached</param>
    /// <returns>true; if task delivered or thread ended, false: if timeout</returns>
    public bool AsyncWaitForTaskCompletion(int milliseconds, ref SchedulerTask oTask)
    {
      // Consumer side of the queue; the sleep counter tells the producer whether a reader is
      // waiting on the semaphore.
      bool isAnItemReceived;

      do
      {
        this._mTaskQueueMutex.WaitOne();

        // Is an item in the queue, then deliver it
        if(this._mTaskQueue.Count > 0) 
        {
          oTask = this._mTaskQueue.Dequeue();
          this._mTaskQueueMutex.ReleaseMutex();
          return true;
        }

        // Should there not be more items in the queue, then wake up this function  
        if(this._mBNoMoreTasks)
        {
          oTask = null;
          this._mTaskQueueMutex.ReleaseMutex();
          return true;
        }

        // Otherwise sleep until an item is added to the queue, or the timeout is reached 
        this._mThreadSleepCounter++;
        this._mTaskQueueMutex.ReleaseMutex();

        isAnItemReceived = this._mWaitSemaphore.WaitOne(milliseconds);
        // On timeout the reader undoes its own registration, so the producer won't release for a
        // reader that has left.
        if(!isAnItemReceived)
        {
          this._mTaskQueueMutex.WaitOne();
          this._mThreadSleepCounter--;
          this._mTaskQueueMutex.ReleaseMutex();
        }

        // Loop, as long as tasks are added
      } while(isAnItemReceived);

      // Reached only when the semaphore wait timed out.
      return false;
    }


    /// <summary>
    /// Thread entry point; the service instance is passed as the start argument.
    /// </summary>
    static void AsyncThreadFunc(object threadArgs)
    {
      ConsumeSchedulerService service = threadArgs as ConsumeSchedulerService;
      if(service != null)
      {
        service.AsyncWaitLoop();
        return;
      }

      throw new Exception("Type not supported in Thread");
    }


    /// <summary>
    /// waits for tasks to complete without blocking the calling thread, 
    /// by calling a thread, that acts like @link WaitForTaskCompletion.
    /// The task completions are then returned in @link AsyncWaitForTaskCompletion
    /// </summary>
    private void AsyncWaitLoop()
    {
      while(true)
      {
        SchedulerTask _task;
        bool bFailed = false;
        try
        {
          this._mBThreadIsReceiving = true;
          _task = this._myScheduler.WaitForTaskCompletion(this._sessionId);
          this._mBThreadIsReceiving = false;
        }
        catch(Exception e)
        {
          this._mBThreadIsReceiving = false;
          bFailed = true;
          // Faults are queued as SchedulerError tasks and then end the loop, so a failing service
          // is not polled again.
          _task = new SchedulerTask { ErrorCode = eReturnCode.SchedulerError, ErrorMessage = e.Message };
        }

        // _task == null, means no more tasks, 
        if(_task == null) 
        {
          this._mTaskQueueMutex.WaitOne();

          // A null result ends the thread; a waiting reader is woken so it can see the end and
          // return a null task.
          this._mBNoMoreTasks = true;
          if(this._mThreadSleepCounter > 0) 
          {
            this._mThreadSleepCounter--;
            this._mWaitSemaphore.Release(1);
          }

          this._mTaskQueueMutex.ReleaseMutex();
          return;
        }

        // Timeout => restart
        if(_task.ErrorCode != eReturnCode.TimeoutRetry) 
        {
          this._mTaskQueueMutex.WaitOne();

          // Task done: add to queue
          this._mTaskQueue.Enqueue(_task);

          // If there is another thread waiting for tasks to end, then wake it up
          if(this._mThreadSleepCounter > 0) 
          {
            this._mThreadSleepCounter--;
            this._mWaitSemaphore.Release(1);
          }

          this._mTaskQueueMutex.ReleaseMutex();

          // Only wait for an single task to complete
          if(this._mBWaitForSingleTaskOnly || bFailed)
          {
            // After a break the end flag is set under the mutex and a sleeping reader is woken.
            break;
          }
        }
      }

      this._mTaskQueueMutex.WaitOne();
      this._mBNoMoreTasks = true;
      if(this._mThreadSleepCounter > 0)
      {
        this._mThreadSleepCounter--;
        this._mWaitSemaphore.Release(1);
      }
      this._mTaskQueueMutex.ReleaseMutex();
    }
    #endregion
  }
}
