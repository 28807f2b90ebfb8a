/*
 * Wraps a named system mutex in the Global namespace, created with an access rule that gives
 * everyone full control so processes under other accounts can open it. StartProcessMutex starts a
 * dedicated thread that takes a mutex named after the current process id. That thread holds the
 * mutex until StopProcessMutex signals it, and while it is held Exists can find it by name.
 * Ownership has to be released on the thread that took it, so the wait, the release and the close
 * all run in MutexHandler. WaitOne records ownership in IsMine, and ReleaseMutex acts only when
 * IsMine is true.
 */
using System;
using System.Security.AccessControl;
using System.Security.Principal;
using System.Threading;

namespace Galtarix.Reporting.Integration.Internal
{
    class GlobalMutex
    {
        private readonly string _name = string.Empty;
        private readonly string _shortName = string.Empty;
        private readonly Mutex _mu;
        private readonly bool _canLog;
        internal GlobalMutex(string name, bool canLog)
        {
            var createdNew = false;
            // The Global prefix makes every session see the same object under this name.
            _name = "Global\\" + name;
            _shortName = name;
            _canLog = canLog;
            try
            {
                var sid = new SecurityIdentifier(WellKnownSidType.WorldSid, null);
                var accessRule = new MutexAccessRule(sid, MutexRights.FullControl, AccessControlType.Allow);
                var mutexSecurity = new MutexSecurity();
                mutexSecurity.AddAccessRule(accessRule);
                // initiallyOwned is false, so creating or opening the mutex does not take it;
                // WaitOne must follow. If creation throws, _mu stays null and WaitOne returns
                // false.
                _mu = new Mutex(false, _name, out createdNew, mutexSecurity);
            }
            catch (Exception exception)
            {
                Reporting.Logger.LogError(GetType(), exception.Message);
            }
            if (_canLog)
            {
                var message = $"Mutex {_name} was {(createdNew ? "created" : "opened")}";
                Reporting.Logger.LogInfo(GetType(), message);
            }
        }

        internal static void StartProcessMutex()
        {
            // Only the first call starts a thread; later calls do nothing while ThProcess is set.
            if (ThProcess == null)
            {
                // Both events must exist before the thread starts because MutexHandler uses them;
                // the WaitOne below blocks until the handler has tried to take the mutex.
                _eventStarted = new AutoResetEvent(false);
                _eventStopped = new AutoResetEvent(false);
                ThProcess = new Thread(MutexHandler);
                ThProcess.Start();
                _eventStarted.WaitOne();
            }
        }

        internal static void StopProcessMutex()
        {
            if (ThProcess != null)
            {
                _eventStopped.Set();
                // Join only a thread that has started and not ended; once signalled, the handler
                // releases and closes the mutex and then exits.
                if ((ThProcess.ThreadState & (ThreadState.Stopped | ThreadState.Unstarted)) == 0)
                {
                    ThProcess.Join();
                }
                ThProcess = null;
                _eventStopped = null;
                _eventStarted = null;
            }
        }

        private static GlobalMutex _processMutex;
        internal static void MutexHandler(object obj)
        {
            var processId = System.Diagnostics.Process.GetCurrentProcess().Id;
            _processMutex = new GlobalMutex($"Rep{processId}", true);
            // _eventStarted is set even if the wait fails; IsMine then stays false and the later
            // ReleaseMutex does nothing.
            _processMutex.WaitOne();
            _eventStarted.Set();
            // -1 means the thread waits with no timeout for StopProcessMutex.
            _eventStopped.WaitOne(-1);
            _processMutex.ReleaseMutex();
            _processMutex._mu?.Close();
            _processMutex = null;
        }

        private static AutoResetEvent _eventStopped;
        private static AutoResetEvent _eventStarted;
        public static Thread ThProcess { get; private set; }
        public bool IsMine { get; private set; }
        internal static bool Exists(string name)
        {
            var result = false;
            var mutexName = "Global\\" + name;
            try
            {
                // OpenExisting throws WaitHandleCannotBeOpenedException when no mutex has this
                // name; the handle is disposed at once because only its existence matters.
                using (Mutex.OpenExisting(mutexName)) { }
                result = true;
            }
            catch (WaitHandleCannotBeOpenedException exception)
            {
                Reporting.Logger.LogWarning(typeof(GlobalMutex), $"System mutex with name {name} does not exist: {exception.Message}");
            }
            catch (Exception)
            {
                Reporting.Logger.LogError(typeof(GlobalMutex), $"Function Exists with parameter: \"{name}\" throws an exception");
            }
            return result;
        }

        internal bool WaitOne()
        {
            var result = false;
            var dt1 = DateTime.Now;
            try
            {
                if (_mu != null)
                {
                    // Blocks with no timeout until the mutex is free.
                    result = _mu.WaitOne();
                }
            }
            catch (AbandonedMutexException)
            {
                result = true;
                Reporting.Logger.LogError(GetType(), $"{_name}: Mutex was abandonned");
            }
            catch (Exception)
            {
                result = false;
            }
            IsMine = result;
            var dt2 = DateTime.Now;
            if (_canLog & result)
            {
                // Logs how long the wait took in milliseconds and whether the mutex can be found
                // by name.
                var message = $"{_name}: {(dt2 - dt1).TotalMilliseconds} ms {Exists(_shortName)}";
                Reporting.Logger.DebugEntry(GetType(), message);
            }
            return result;
        }

        internal void ReleaseMutex()
        {
            // Releasing a mutex this thread does not own throws, so the IsMine guard is needed.
            if ((_mu != null) && IsMine)
            {
                if (_canLog)
                {
                    var message = $"{_name} {Exists(_shortName)}";

                    Reporting.Logger.DebugExit(GetType(), message);
                }
                _mu.ReleaseMutex();
                IsMine = false;
            }
        }
    }
}
