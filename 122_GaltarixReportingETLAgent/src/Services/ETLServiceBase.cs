using System;
using System.Threading;

using Galtarix.Reporting.ETLAgent.Logging;
using System.Linq;

namespace Galtarix.Reporting.ETLAgent.Services
{

    /// <summary>
    /// Base for a service that runs Run on a single background worker thread.
    /// </summary>
    internal abstract class ETLServiceBase
    {

		/// <summary>
		/// Represents a generic ETL service.
		/// </summary>
		/// <summary>
		/// This thread that is processing data.
		/// </summary>
		protected Thread _workerThread = null;
		/// <summary>
		/// A flag indicating that processing is supposed to stop.
		/// </summary>
		protected bool _stopSignal = false;
		/// <summary>
		/// A flag indicating that sleep should be interrupted and
		/// processing retried soon.
		/// </summary>
		protected bool _stopSignalWithRetries = false;
		/// <summary>
		/// A flag indicating that processing is running.
		/// </summary>
		protected bool _isRunning;

		protected DateTime _lastRecoveryRetry = DateTime.MinValue;
        protected DateTime _lastConfirmRetry = DateTime.MinValue;

        /// <summary>
        /// In seconds, judging by the values they are compared against elsewhere.
        /// </summary>
        protected int _recoveryInterval = 300;
        protected int _confirmRetryInterval = 300;

		/// <summary>
		/// The log. 
		/// </summary>
        protected ILogger ao = LogRegistry.GetLoggerInstance();

		/// <summary>
		/// Initializes a new instance of the <see cref="ETLServiceBase"/> class.
		/// </summary>
		protected ETLServiceBase()
		{
			_isRunning = false;
		}

		/// <summary>
		/// Processes data until a signal is received.
		/// </summary>
		protected abstract void Run();

		/// <summary>
		/// A flag indicating that processing is running.
		/// </summary>
		public bool IsRunning
		{
			get { return _isRunning; }
		}

		/// <summary>
		/// Sets the private <see cref="_isRunning"/> flag to true.
		/// </summary>
		protected void SetRunning()
		{
			_isRunning = true;
		}

		/// <summary>
		/// Sets the private <see cref="_isRunning"/> flag to false.
		/// </summary>
		protected void SetStopped()
		{
			_isRunning = false;
		}

		/// <summary>
		/// Sleeps for the specified time.
		/// </summary>
		/// <param name="miliSeconds">Number of milliseconds to sleep.</param>
		/// <returns>A flag indicating whether sleep was successfully</returns>
		protected bool TrySleep(int miliSeconds)
		{
			// A ThreadInterruptedException during the sleep means Stop interrupted the thread, so
			// false tells Run to finish.
			try
			{
				ao.LogDebug(GetType(), "Starting sleep ...");
				Thread.Sleep(miliSeconds);
				ao.LogDebug(GetType(), "Sleep over ...");
				return true;
			}
			catch (ThreadInterruptedException)
			{
				ao.LogInfo(GetType(), "Worker thread woken up ... Stopping service ...");
				return false;
			}
		}

		/// <summary>
		/// Starts the service.
		/// </summary>
		public virtual void Start()
		{
			LogRegistry.GetLoggerInstance().DebugEntry(GetType(), "Start");
			// Only one worker at a time. _workerThread is cleared only after a successful Join in
			// Stop.
			if (this._workerThread != null)
			{
				throw new InvalidOperationException("The service thread is already started.");
			}

			this._workerThread = new Thread(new ThreadStart(this.Run));
			// A background thread does not keep the process alive.
			this._workerThread.IsBackground = true;
			this._workerThread.Start();

			// The flag is set after Start, so Run may already be executing while IsRunning is
			// still false.
			this.SetRunning();
			LogRegistry.GetLoggerInstance().DebugExit(GetType(), "Start");
		}

		/// <summary>
		/// Stops the service and does <b>not</b> wait for completion.
		/// </summary>
		public void Stop()
		{
			LogRegistry.GetLoggerInstance().DebugEntry(GetType(), "Stop");
			if (this._workerThread == null)
			{
				LogRegistry.GetLoggerInstance().LogInfo(GetType(), "Service thread not started ... skipping stop ...");
				return;
			}

			LogRegistry.GetLoggerInstance().LogInfo(GetType(), "Setting stop flags ...");
			// Both flags are set before any interrupt, so the woken worker sees the stop request.
			this._stopSignal = true;
			Semaphore.GetInstance().SetManualServiceStopRequest();

			LogRegistry.GetLoggerInstance().LogInfo(GetType(), "Stopping service thread ...");
			LogRegistry.GetLoggerInstance().LogDebug(GetType(), "Worker thread state={0}", this._workerThread.ThreadState.ToString());
			// Only a thread blocked in sleep, wait or join is interrupted. A busy thread must
			// notice _stopSignal itself.
			if (this._workerThread != null && (_workerThread.ThreadState & ThreadState.WaitSleepJoin) > 0)
			{
				LogRegistry.GetLoggerInstance().LogDebug(GetType(), "Worker thread sleeping. Interrupting sleep.");
				this._workerThread.Interrupt();
			}

			try
			{
				if (this._workerThread != null)
				{
					LogRegistry.GetLoggerInstance().LogDebug(GetType(), "Synchronizing worker thread ...");
					// Waits with no timeout, so Stop blocks until Run returns.
					this._workerThread.Join();
					LogRegistry.GetLoggerInstance().LogDebug(GetType(), "Worker thread synchronized ...");
					this._workerThread = null;
				}
			}
			catch (Exception ex)
			{
				LogRegistry.GetLoggerInstance().LogError(GetType(), "Could not synchronize worker thread ...", ex);
			}

			// The service is marked stopped even when Join threw, and in that case _workerThread
			// is left set.
			SetStopped();
			LogRegistry.GetLoggerInstance().LogInfo(GetType(), "Service thread stopped ...");
			LogRegistry.GetLoggerInstance().DebugExit(GetType(), "Stop");
		}
	}
}
