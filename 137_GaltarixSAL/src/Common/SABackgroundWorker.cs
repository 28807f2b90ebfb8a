using System;
using System.Threading;
using Galtarix.SAL.Common;

namespace Galtarix.SAL.Common
{
	/// <summary>
	/// SABackgroundWorker - a base class you can use to run repetitive tasks on background threads.
	/// You inherit from this class to create and run your own background worker.
	/// To start your background worker, call OnStart.
	/// To stop your background worker, call OnStop.  It will stop as soon as is convenient.
	/// You can wake up your background worker (if it is sleeping) by calling OnNewWork.  It's a good idea
	/// to wake it up whenever you add more work for it to do.  This method returns immediately to the caller
	/// without waiting for the background thread to wake up.  Your background thread should always try to do 
	/// the work and then go back to sleep.  If there's no work to do, it should go back to sleep immediately,
	/// after updating the last-attempt-time.
	/// To do work, you must override DoWork.  If you wish, you can also override GetBackgroundThreadName and 
	/// DoStop.
	///			GetBackgroundThreadName() - returns the name that will be given to the background thread.
	///			DoWork() - implement this to do the work of your background worker.
	///			DoStop() - override this to do cleanup when OnStop is called.  It is called on the worker thread.
	/// </summary>
	public abstract class SABackgroundWorker : IDisposable
	{
		/// <summary>
		/// Initizalization constructor.
		/// </summary>
		/// <param name="oPollingInterval">Polling interval to wake up the background thread regardless of whether 
		/// or not the client requests work.  The worker always tries to work when it wakes up, and always goes back
		/// to sleep when there is nothing to do.</param>
		/// <param name="ePriority">Background thread priority</param>
		public SABackgroundWorker(TimeSpan oPollingInterval, System.Threading.ThreadPriority ePriority )
		{
			m_oPollingInterval = oPollingInterval;
			m_ePriority = ePriority;
		}

		/// <summary>
		/// Constructor to initialize with thread priority to lowest
		/// </summary>
		/// <param name="oPollingInterval">Polling interval to wake up the background thread regardless of whether 
		/// or not the client requests work.  The worker always tries to work when it wakes up, and always goes back
		/// to sleep when there is nothing to do.</param>
		public SABackgroundWorker(TimeSpan oPollingInterval) : this(oPollingInterval, System.Threading.ThreadPriority.Lowest)
		{
		}

		/// <summary>
		/// The finalizer runs OnStop, which can block the finalizer thread for up to 30 seconds
		/// waiting on Join.
		/// </summary>
		~SABackgroundWorker()
		{
			OnStop();
		}

		#region IDisposable Members

		public void Dispose()
		{
			OnStop();
		}

		#endregion

		/// <summary>
		/// Starts the background worker if it is not already running.  Safe to call more than once.
		/// </summary>
		public void OnStart()
		{
			DoStart();
		}

		/// <summary>
		/// Returns true if the worker is stopping, or has stopped.
		/// </summary>
		public bool GetIsStopping()
		{
			return m_bIsStopping;
		}

		/// <summary>
		/// Stops the background worker and waits for it to quit (max 30 seconds).  If worker doesn't
		/// quit within the timeout, then the thread will be retired.
		/// </summary>
		public void OnStop()
		{
			if (m_thread != null)
			{
				try
				{

					// Setting the flag and pulsing under the same lock the worker waits on means a
					// worker about to sleep either sees the flag or receives the pulse, so it
					// cannot miss the stop.
					lock (m_oDummyForSyncLocks)
					{
						m_bIsStopping = true;
						Monitor.PulseAll(m_oDummyForSyncLocks);
					}
					// A join that times out is not an exception, so the thread is then dropped
					// without being aborted; Abort runs only when the stop sequence itself throws.
					m_thread.Join(TimeSpan.FromSeconds(30));
				}
				catch (Exception oException)
				{
					try
					{
						m_thread.Abort();
					}
					catch (Exception) { }
					HandleException(oException);
				}
				// m_bIsStopping stays true, so later OnStart or OnNewWork calls never start a new
				// thread; a stopped worker cannot be restarted.
				m_thread = null;
			}
		}

		/// <summary>
		/// Please call this method whenever work is added.  This causes the worker to wake early and service
		/// your new work.  The background worker does not do any work until you give it some and then call OnNewWork.
		/// In other words, call OnStart once to start the worker, and then call OnNewWork whenever you have handed it
		/// more work.
		/// </summary>
		public void OnNewWork()
		{
			// The pulse only wakes a thread already in Monitor.Wait; if DoWork is running the
			// pulse is lost, but that is harmless because the loop calls DoWork again before
			// sleeping.
			lock (m_oDummyForSyncLocks)
			{
				Monitor.PulseAll(m_oDummyForSyncLocks);
			}
			// Also restarts the thread if it has exited, unless stopping.
			DoStart();
		}

		#region handleException
		protected abstract void HandleException(System.Exception oException);
		#endregion

		#region Work
		/// <summary>
		/// This is the only "real" method your subclass must override.  This is the work that runs in the background.
		/// </summary>
		/// <returns>
		/// true - Worker found work, so go back and check for new work immediately without sleeping.
		/// false - Worker found no work, so sleep until we get a pulse, or the polling interval has passed.
		///</returns>
		protected abstract bool DoWork();
		#endregion

		#region Thread Callbacks

		/// <summary>
		/// Subclass may override this to do cleanup every time the worker is stopped.
		/// It is called from within the worker thread.
		/// </summary>
		protected virtual void DoStop()
		{
		}

		/// <summary>
		/// Subclass may override this to specify the background thread name.
		/// </summary>
		protected virtual string GetBackgroundThreadName()
		{
			return StringDecryptor.Decrypt("ᒫᓊᓌᓔᓐᓛᓘᓞᓗᓍᒉᒽᓑᓛᓎᓊᓍ");
		}

		/// <summary>
		/// Subclass may override this to specify the background thread apartment state.
		/// </summary>
		protected virtual System.Threading.ApartmentState GetBackgroundApartmentState()
		{
			return System.Threading.ApartmentState.MTA;
		}
		#endregion


		#region private stuff
		bool m_bIsStopping = false;
		object m_oDummyForSyncLocks = new object();
		Thread m_thread = null;
		/// <summary>
		/// Not synchronized: two threads calling DoStart at the same time could each see m_thread
		/// as null and start two threads.
		/// </summary>
		void DoStart()
		{
			if (m_bIsStopping)
				return;
			// A thread that has finished is discarded so a new one can be created.
			if (m_thread != null && !m_thread.IsAlive)
			{
				m_thread = null;
			}
			if (m_thread != null)
			{
				return; // still working
			}
			m_thread = new Thread(StartWork);
			m_thread.Name = GetBackgroundThreadName();
			m_thread.Priority = m_ePriority;
			// SetApartmentState must come before Start, or it throws.
			m_thread.SetApartmentState(GetBackgroundApartmentState());
			// A background thread does not keep the process alive at exit.
			m_thread.IsBackground = true;
			m_thread.Start();
		}

		TimeSpan m_oPollingInterval;
		System.Threading.ThreadPriority m_ePriority;

		/// <summary>
		/// This method gets sent to the thread and never returns to the outside world.
		/// </summary>
		protected void StartWork()
		{
			using (SAKdbLog oLog = new SAKdbLog())
			{
				try
				{
					// The flag is read without a lock here; the locked recheck before Wait is the
					// one that guarantees shutdown.
					while (!m_bIsStopping)
					{
						try
						{
							bool bDidSomething;
							try
							{
								bDidSomething = DoWork();
							}
							catch (Exception oException)
							{
								// A throwing DoWork counts as finding no work, so a failing job
								// sleeps for the polling interval instead of spinning.
								bDidSomething = false;
								oLog.Log(oException);
								HandleException(oException);
							}
							if (m_bIsStopping)
							{
								oLog.Log(StringDecryptor.Decrypt("ᒮᓡᓒᓝᓒᓗᓐᒉᓋᓊᓌᓔᓐᓛᓘᓞᓗᓍᒉᓠᓘᓛᓔᓎᓛᒉᓠᓒᓝᓑᒉᓠᓘᓛᓔᒉᓝᓘᒉᓍᓘ"));
								return;
							}
							if (!bDidSomething)
							{
								lock (m_oDummyForSyncLocks)
								{
									if (m_bIsStopping)
									{
										oLog.Log(StringDecryptor.Decrypt("ᒮᓡᓒᓝᓒᓗᓐᒉᓋᓊᓌᓔᓐᓛᓘᓞᓗᓍᒉᓠᓘᓛᓔᓎᓛ"));
										return;
									}
									// Wakes on a pulse from OnNewWork or OnStop, or after the
									// polling interval, and then loops back to DoWork.
									Monitor.Wait(m_oDummyForSyncLocks, m_oPollingInterval);
									// DoRun again
								}
							}
						}
						catch (Exception oException)
						{
							oLog.Log(oException);
							HandleException(oException);
						}
					}
				}
				finally
				{
					// DoStop runs on the worker thread on every exit path, including exceptions.
					DoStop();
				}
			}
		}
		#endregion
	}
}
