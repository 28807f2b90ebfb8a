/*
 * Holds queued scheduler tasks in two FIFO queues, high and low priority, and hands them to worker
 * threads, always serving the high queue first. A task goes to the high queue if it is flagged
 * high priority or its TaskState maps to HIGH in the static table; a state absent from that table
 * is rejected. A mutex guards both queues and the count of sleeping workers, and a semaphore wakes
 * workers that found nothing. Get returns null when it had to sleep, so workers call it again.
 */
using System;
using System.Collections.Generic;
using Galtarix.Server.Scheduler.Interface;
using System.Threading;

namespace Galtarix.Server.Scheduler
{
    public class TaskManager
    {

        private enum Prio
        {
            LOW = 0, HIGH = 1
        };

        private static int m_NextTaskID = 0; // every TaskManager maintains its own prio queue, but the task id must be global.
        private Semaphore m_Semaphore;
        private Mutex m_Mutex;
        /// <summary>
        /// Number of workers asleep in Get. Each Add wakes at most one and decrements it; WakeUpAll
        /// wakes all of them and sets it to zero.
        /// </summary>
        private int m_ThreadSleepCounter;

        private SchedulerLogger m_Logger;

        private Queue<InternalSchedulerTask> m_LowQueue;
        private Queue<InternalSchedulerTask> m_HighQueue;

        static Dictionary<eTask, Prio> m_PrioMap;

        /// <summary>
        /// Only eExportFile is high priority by type; every other listed state goes low unless the
        /// task itself is flagged.
        /// </summary>
        static TaskManager() {
            m_PrioMap = new Dictionary<eTask, Prio>();
            m_PrioMap[eTask.eSplitDocument] = Prio.LOW;
            m_PrioMap[eTask.eStartRemoval] = Prio.LOW;
            m_PrioMap[eTask.eRecognitionARC] = Prio.LOW;
            m_PrioMap[eTask.eRecognitionICR_AND_Batch_Close] = Prio.LOW;
            m_PrioMap[eTask.eExportFile] = Prio.HIGH;
            m_PrioMap[eTask.eDebatch] = Prio.LOW;
            m_PrioMap[eTask.eExportToFileSystem] = Prio.LOW;     
        }

        public TaskManager()
        {
            m_Logger = SchedulerLogger.GetInstance();
            m_Logger.LogTaskManager(LogLevel.LOG_DEBUG, "Create TaskManager");
            m_HighQueue = new Queue<InternalSchedulerTask>();
            m_LowQueue = new Queue<InternalSchedulerTask>();

            m_Mutex = new Mutex();
            // Starts at zero, so a sleeping worker blocks until Add or WakeUpAll releases it.
            m_Semaphore = new Semaphore(0, Int32.MaxValue);
        }

        public int WaitCounter
        {
            get
            {
                return m_ThreadSleepCounter;
            }
        }

        public void Add(InternalSchedulerTask oSchedulerTask)
        {
            m_Mutex.WaitOne();

            try
            {

                ValidateTask(oSchedulerTask);

                // Example: an eDebatch task with HighPriority set goes to the high queue, and so
                // does any eExportFile task.
                if (oSchedulerTask.HighPriority || m_PrioMap[oSchedulerTask.TaskState] == Prio.HIGH)
                {
                    m_HighQueue.Enqueue(oSchedulerTask);
                }
                else
                {
                    m_LowQueue.Enqueue(oSchedulerTask);
                }

                if (m_ThreadSleepCounter > 0)
                {
                    // As soon as there is something in the list 
                    // and one thread is waiting, then we have to wake him up...
                    m_ThreadSleepCounter--;
                    m_Semaphore.Release(1);
                }
            }
            finally
            {
                m_Mutex.ReleaseMutex();
            }
        }

        public InternalSchedulerTask Get()
        {
            InternalSchedulerTask oSchedulerTask = null;
            m_Mutex.WaitOne();

            if (m_HighQueue.Count > 0)
            {
                oSchedulerTask = m_HighQueue.Dequeue();
            }
            else if (m_LowQueue.Count > 0)
            {
                oSchedulerTask = m_LowQueue.Dequeue();
            }

            if (oSchedulerTask == null)
            {
                // If we were not able to find a task we sleep...
                m_ThreadSleepCounter++;
                // SignalAndWait releases the mutex and starts waiting in one step, so an Add
                // between the two cannot lose its wake-up. After waking, the worker returns null
                // without locking again and must call Get again to dequeue.
                WaitHandle.SignalAndWait(m_Mutex, m_Semaphore);
                return null;
            }
            else
            {
                m_Mutex.ReleaseMutex();
            }

            return oSchedulerTask;
        }

        /// <summary>
        /// Wakes every sleeping worker, and each one returns null from Get.
        /// </summary>
        internal void WakeUpAll()
        {
            try
            {

                m_Mutex.WaitOne();

                // if there are some threads waiting we release the counter...
                if (m_ThreadSleepCounter > 0)
                {
                    m_Semaphore.Release(m_ThreadSleepCounter);
                }
                m_ThreadSleepCounter = 0;
            }
            finally
            {
                m_Mutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Rebuilds each queue, keeping the other sessions' tasks in their order. Removed tasks are
        /// returned high-queue first, then low. Errors are logged and rethrown.
        /// </summary>
        public List<InternalSchedulerTask> CancelSession(int SessionID)
        {
            m_Logger.LogTaskManager(LogLevel.LOG_DEBUG, "Begin: Cancel Session with ID: " + SessionID);
            
            m_Mutex.WaitOne();

            List<InternalSchedulerTask> canceledTasks = new List<InternalSchedulerTask>();
            try
            {
                if (m_HighQueue.Count > 0)
                {
                    // remove all tasks of the session...
                    Queue<InternalSchedulerTask> qTemp = new Queue<InternalSchedulerTask>();
                    foreach (InternalSchedulerTask oSchedulerTask in m_HighQueue)
                    {
                        if (oSchedulerTask.SessionID != SessionID)
                        {
                            qTemp.Enqueue(oSchedulerTask);
                        }
                        else
                        {
                            canceledTasks.Add(oSchedulerTask);
                        }
                    }
                    m_HighQueue = qTemp;
                }
                if (m_LowQueue.Count > 0)
                {
                    // remove all tasks of the session...
                    Queue<InternalSchedulerTask> qTemp = new Queue<InternalSchedulerTask>();
                    foreach (InternalSchedulerTask oSchedulerTask in m_LowQueue)
                    {
                        if (oSchedulerTask.SessionID != SessionID)
                        {
                            qTemp.Enqueue(oSchedulerTask);
                        }
                        else
                        {
                            canceledTasks.Add(oSchedulerTask);
                        }
                    }
                    m_LowQueue = qTemp;
                }
            }
            catch (Exception oEx)
            {
                m_Logger.LogTaskManager(LogLevel.LOG_ERROR, oEx.Message);
                throw oEx;
            }
            finally
            {
                m_Mutex.ReleaseMutex();
                m_Logger.LogTaskManager(LogLevel.LOG_DEBUG, "End: Cancel Session with ID: " + SessionID);
            }
            return canceledTasks;
        }

        /// <summary>
        /// Interlocked makes ids unique across threads and across instances; the first id is 1.
        /// </summary>
        public int GetNextTaskID()
        {
            int iTaskID = Interlocked.Increment(ref m_NextTaskID);
            return iTaskID;
        }

        /// <summary>
        /// Counts tasks still queued in both queues, not tasks already handed out.
        /// </summary>
        public int GetCurrentNumberOfDocuments()
        {
            int iCount = 0;
            m_Mutex.WaitOne();

            iCount = m_HighQueue.Count;
            iCount += m_LowQueue.Count;

            m_Mutex.ReleaseMutex();
            
            return iCount;
        }

        /// <summary>
        /// Throws for a TaskState missing from the priority map, so the map lookup in Add cannot
        /// fail with KeyNotFoundException.
        /// </summary>
        public static void ValidateTask(InternalSchedulerTask oSchedulerTask) 
        {
            if (m_PrioMap.ContainsKey(oSchedulerTask.TaskState) == false) 
            {
                throw new Exception("The given key is not in the Taskmanager priority list. Check the TaskState. Given state: " + oSchedulerTask.TaskState);
            }
        }

    }
}
