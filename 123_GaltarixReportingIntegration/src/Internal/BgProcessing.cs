/*
 * Keeps a process-wide pool of up to ten background threads that drain TargetQueue through the
 * shared Runnable. ActivateSenders creates the thread array on first use, then starts a thread in
 * each slot whose thread is missing or finished, with more slots used as the backlog grows.
 * StopAllThreads gives the queues time to drain, raises the shared stop event, and joins every
 * thread before it clears the arrays, so the next ActivateSenders starts fresh. All instances
 * share the static arrays, the stop event and the sender cache. RunSyncronously makes
 * ActivateSenders run one sender pass on the caller's thread instead.
 */
using System;
using System.Collections.Concurrent;
using System.Threading;
using Galtarix.Reporting.Integration.Internal.Interfaces;

namespace Galtarix.Reporting.Integration.Internal
{
	internal class BgProcessing : IBgProcessing
	{
		private const string LockSenders = "lockSenders";

		private const string LockResenders = "lockResenders";

		private const string LockInstance = "lockInstance";

		/// <summary>
		/// Stop signal given to every sender as its ResetEvent; it is set only while StopAllThreads
		/// runs, and ActivateSenders refuses to start threads while it is set.
		/// </summary>
		private static readonly ManualResetEvent EvStopped = new ManualResetEvent(initialState: false);

		private static Thread[] _senders = null;

		private static Thread[] _reSenders = null;

		private static IBgProcessing _instance = null;

		/// <summary>
		/// Holds one ISender per (appId + tenantId, environmentName), so all threads reuse the same
		/// sender for a target.
		/// </summary>
		private static ConcurrentDictionary<(string, string), ISender> _senderCache = new ConcurrentDictionary<(string, string), ISender>();

		/// <summary>
		/// Set by InitializeSenders and cleared by StopAllThreads together with _senders, so the
		/// array is rebuilt after a stop.
		/// </summary>
		private static bool sendersInitialized;

		/// <summary>
		/// GetOrAdd can run the factory more than once under a race, but only one sender is ever
		/// stored for each key.
		/// </summary>
		internal static IBgRunnable Runnable { get; set; } = new BgRunnable((string appId, string tenantId, string environmentName) => _senderCache.GetOrAdd((appId + tenantId, environmentName), delegate (ValueTuple<string, string> key)
		{
			return SenderFactory.CreateSender(appId, tenantId, environmentName);
		}));


		public static bool RunSyncronously { get; set; }

		public static IBgProcessing Instance
		{
			get
			{
				lock ("lockInstance")
				{
					if (_instance == null)
					{
						_instance = new BgProcessing();
					}
				}
				return _instance;
			}
			set
			{
				_instance = value;
			}
		}

		public int ThreadsCount => 10;

		public Thread[] Senders
		{
			get
			{
				return _senders;
			}
			set
			{
				_senders = value;
			}
		}

		public Thread[] Resenders
		{
			get
			{
				return _reSenders;
			}
			set
			{
				_reSenders = value;
			}
		}

		public ManualResetEvent EventStopped => EvStopped;

		private BgProcessing()
		{
		}

		public static void StopAllThreads()
		{
			// Gives pending messages a bounded chance to go out before the stop event is raised,
			// because senders leave their loop once it is set.
			TargetQueue.WaitTillQueuesEmpty(10000);
			Reporting.Logger.DebugEntry(typeof(BgProcessing), "StopAllThreads");
			EvStopped.Set();
			int numActive;
			int numActive2;
			// Each pass joins each live thread for up to 100 ms; the loop ends only after a pass
			// in which no thread was found running.
			do
			{
				lock ("lockSenders")
				{
					numActive = 0;
					if (_senders != null)
					{
						Thread[] senders = _senders;
						foreach (Thread th in senders)
						{
							numActive += StopThread(th);
						}
					}
				}
				lock ("lockResenders")
				{
					numActive2 = 0;
					if (_reSenders != null)
					{
						Thread[] reSenders = _reSenders;
						foreach (Thread th2 in reSenders)
						{
							numActive2 += StopThread(th2);
						}
					}
				}
			}
			while (numActive + numActive2 > 0);
			lock ("lockSenders")
			{
				_senders = null;
				sendersInitialized = false;
			}
			lock ("lockResenders")
			{
				_reSenders = null;
			}
			// Clearing the event lets ActivateSenders start threads again after a stop.
			EvStopped.Reset();
			Reporting.Logger.DebugExit(typeof(BgProcessing), "StopAllThreads");
		}

		public virtual int ActivateSenders(int numMessages)
		{
			if (RunSyncronously)
			{
				// Runs BgSender inline; it returns after three idle sweeps or when the stop event
				// is set, and counts as one sender.
				Runnable.BgSender(CreateSenderParameter(0, EvStopped));
				return 1;
			}
			// One extra sender per 100 queued messages: 0 gives 1, 250 gives 3, and 2000 gives 21,
			// which the loop caps at ThreadsCount (10).
			int sendersWanted = numMessages / 100 + 1;
			int sendersStarted = 0;
			if (EvStopped.WaitOne(0))
			{
				return 0;
			}
			lock ("lockSenders")
			{
				// Checked again under the lock, so a stop that began while this thread waited for
				// the lock starts no new threads.
				if (EvStopped.WaitOne(0))
				{
					return 0;
				}
				if (!sendersInitialized)
				{
					InitializeSenders();
				}
				for (int i = 0; i < ThreadsCount && i < sendersWanted; i++)
				{
					// Running threads are left alone; only empty or finished slots are refilled,
					// and only those count in the return value.
					if (_senders[i] == null || !ThreadRunning(_senders[i].ThreadState))
					{
						_senders[i] = new Thread(delegate (object o)
						{
							Runnable.BgSender((BgSenderParams)o);
						});
						_senders[i].Start(CreateSenderParameter(i, EvStopped));
						sendersStarted++;
					}
				}
			}
			if (sendersStarted > 0)
			{
				Reporting.Logger.LogDebug(typeof(BgProcessing), $"restarted {sendersStarted} senders (total: {sendersWanted})");
			}
			return sendersStarted;
		}

		public virtual void CleanUp()
		{
		}

		/// <summary>
		/// Each thread gets its slot index and the shared stop event; the method is virtual so
		/// subclasses can pass richer parameters.
		/// </summary>
		protected virtual BgSenderParams CreateSenderParameter(int threadId, ManualResetEvent stopEvent)
		{
			return new BgSenderParams
			{
				ThreadId = threadId,
				ResetEvent = stopEvent
			};
		}

		protected virtual void OnInitializeSenders()
		{
		}

		protected virtual void OnInitializeReSenders()
		{
		}

		/// <summary>
		/// Reentering lockSenders from ActivateSenders is allowed because Monitor locks are
		/// reentrant; the array is allocated only while it is null.
		/// </summary>
		private void InitializeSenders()
		{
			lock ("lockSenders")
			{
				if (_senders == null)
				{
					Reporting.Logger.DebugEntry(typeof(BgProcessing), "InitializeSenders");
					_senders = new Thread[ThreadsCount];
					OnInitializeSenders();
					Reporting.Logger.DebugExit(typeof(BgProcessing), "InitializeSenders");
				}
				sendersInitialized = true;
			}
		}

		/// <summary>
		/// A thread counts as running unless it is Unstarted or Stopped, so a thread in
		/// WaitSleepJoin counts as running.
		/// </summary>
		private static bool ThreadRunning(ThreadState state)
		{
			return (state & (ThreadState.Unstarted | ThreadState.Stopped)) == 0;
		}

		/// <summary>
		/// Returns 1 if the thread was running when checked, after waiting up to 100 ms for it, and
		/// 0 if it is null or already finished.
		/// </summary>
		private static int StopThread(Thread th)
		{
			int result = 1;
			if (th != null && ThreadRunning(th.ThreadState))
			{
				try
				{
					th.Join(100);
				}
				catch (ThreadStateException)
				{
				}
			}
			else
			{
				result = 0;
			}
			return result;
		}
	}
}
