/*
 * Hosts the scheduler as a single WCF service object that serves concurrent calls and forwards
 * session and task work to a PartitionManager. The constructor finds the ExtractionProcess
 * executable and, when auto-start is on, the MailroomProcess executable, and throws if either path
 * cannot be found. It then starts the BatchProcessingManager. The partition manager is started
 * lazily on the first CreateSession or ProcessTask call. Clients register activation objects by
 * client id, and sessions are mapped to client ids so that ProcessTask can decide on load
 * balancing per session. Failures in service operations reach callers as FaultException carrying
 * only the message.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.ServiceModel;
using System.Threading;
using Galtarix.Server.Scheduler.BatchProcessing;
using Galtarix.Server.Scheduler.Interface;
using Galtarix.Server.Scheduler.Partitions;
using Galtarix.Server.Scheduler.ResourceHandling;
using Galtarix.Mailroom.Application;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// Because one instance serves calls on many threads at once, the shared dictionaries are
    /// guarded by _activationObjectMutex and first-time start-up by _initializationMutex.
    /// </summary>
    [ServiceBehavior(IncludeExceptionDetailInFaults = true, InstanceContextMode = InstanceContextMode.Single, ConcurrencyMode = ConcurrencyMode.Multiple)]
    public class SchedulerImpl :
        IScheduler, IActivationCodesProvider
    {
        private readonly SchedulerLogger _logger;

        private readonly BatchProcessingManager _batchProcessingManager;

        private readonly PartitionManager _partitionManager;

        private readonly bool _autoStartBatchProcessingProcesses;

        private readonly Mutex _initializationMutex;

        /// <summary>
        /// Read without the lock by CreateSession and ProcessTask as a quick check; Initialize
        /// checks it again under _initializationMutex, so PartitionManager.Start runs only once
        /// even when the first calls race.
        /// </summary>
        private bool _schedulerInitialized;

        public static DateTime ServerStartTime { get; private set; }

        #region IActivationCodesProvider

        /// <summary>
        /// Keyed by client id; AddActivationObject ignores a duplicate id, so the first object
        /// registered for a client stays until Deinitialize removes it.
        /// </summary>
        private readonly Dictionary<int, InitSchedulerObject> _clientActivationCodes = new Dictionary<int, InitSchedulerObject>();

        /// <summary>
        /// Maps session id to client id; CreateSession fills it and a successful CloseSession
        /// empties it.
        /// </summary>
        private readonly Dictionary<int, int> _sessionClientMapping = new Dictionary<int, int>();

        /// <summary>
        /// One mutex guards both dictionaries, so GetActivationCodes sees the session mapping and
        /// the client entry in the same state.
        /// </summary>
        private readonly Mutex _activationObjectMutex = new Mutex();

        #endregion


        public SchedulerImpl()
        {
            // Instance is assigned, and the object is registered as ExtractionProcessProxy's
            // activation-code source, before any step below that can throw.
            Instance = this;

            ExtractionProcessProxy.ActivationCodesProvider = this;

            _logger = SchedulerLogger.GetInstance();
            _logger.LogScheduler(LogLevel.Info, "Scheduler Ctor");
            // Failure to set up performance counters is only logged; the counter updates in
            // CreateSession and CloseSession are wrapped in empty catches for the same case.
            try
            {
                _logger.LogScheduler(LogLevel.Info, "Scheduler InitPerformanceCounter Start");
                SchedulerHelperClass.InitPerformanceCounter();
                _logger.LogScheduler(LogLevel.Info, "Scheduler InitPerformanceCounter End");
            }
            catch (Exception exp)
            {
                _logger.LogScheduler(LogLevel.Warning, "Creating Performance Counter failed: " + exp.Message);
            }

            ServerStartTime = DateTime.Now;
            _logger.LogScheduler(LogLevel.All, string.Format("Start Scheduler (Components Version: {0})", OEM.OEMInfo.ComponentGaltarixVersion));

            _autoStartBatchProcessingProcesses = Configuration.Instance.RegistryKeyAutoStartBatchProcessing;
            _logger.LogScheduler(LogLevel.Debug, "AutoStartBatchProcessing = " + _autoStartBatchProcessingProcesses);


            // Defaults to 1 minute 30 seconds. A registry value such as "00:02:00" replaces it
            // with two minutes, while an unparseable value is logged and the default is kept.
            var wakeUpTimeSpan = new TimeSpan(0,1,30);
            var wakeUpString = Configuration.Instance.RegistryKeyLoadBalancerWakeUpTimeSpan;
            if (!string.IsNullOrEmpty(wakeUpString))
            {
                TimeSpan result;
                if (!TimeSpan.TryParse(wakeUpString, out result))
                {
                    _logger.LogScheduler(LogLevel.Debug, "Registry key for LoadBalancerWakeUpTimeSpan can not be parsed!");
                }
                else
                {
                    wakeUpTimeSpan = result;
                }
            }
            _logger.LogScheduler(LogLevel.Debug, "LoadBalancerWakeUpTimeSpan = " + wakeUpTimeSpan);


            _batchProcessingManager = new BatchProcessingManager();
            // The partition manager gets the batch manager, the auto-start flag and the wake-up
            // span here, but is not started until Initialize runs.
            _partitionManager = new PartitionManager(_batchProcessingManager, _autoStartBatchProcessingProcesses, wakeUpTimeSpan);
            _schedulerInitialized = false;
            _initializationMutex = new Mutex();

            Process currentProcess = Process.GetCurrentProcess();
            currentProcess.EnableRaisingEvents = true;

            // Extraction Process
            
            var epPath = Configuration.Instance.RegistryKeyExtractionProcessFilePath;
            // A path taken from the registry must name an existing file, otherwise construction
            // fails.
            if (epPath!=null)
            {
                _logger.LogScheduler(LogLevel.Debug, "Found ExtractionProcess.exe in registry. Path = " + epPath);
                if (File.Exists(epPath))
                {
                    ExtractionProcessProxy.ExtractionProcessPath = epPath;
                }
                else
                {
                    _logger.LogScheduler(LogLevel.Warning, "wrong ExtractionProcess Path in Registry");
                    throw new Exception("Could not find the Extraction Process Path in Registry");
                }
            }
            else
            {
                epPath = SchedulerHelperClass.GetAssemblyPath();
                // When the assembly path is null, no extraction path is set here and no exception
                // is thrown.
                if (epPath != null)
                {
                    // The case-sensitive check matches "Test" anywhere in the path; on a match,
                    // the search moves two directories up into bin.
                    if (epPath.Contains("Test"))
                    {
                        epPath = Path.Combine(epPath, @"..\..\bin");
                        epPath = Path.GetFullPath(epPath);
                    }
                    if (File.Exists(Path.Combine(epPath, "ExtractionProcess.exe")))
                    {
                        ExtractionProcessProxy.ExtractionProcessPath = Path.Combine(epPath, "ExtractionProcess.exe");
                        _logger.LogScheduler(LogLevel.Debug, "Found ExtractionProcessExe with Assembly");
                    }
                    else
                    {
                        _logger.LogScheduler(LogLevel.Warning, "Extraction Process not found");
                        throw new Exception("Could not find the Extraction Process Path in Registry");
                    }
                }
            }

            // Mailroom Process
            
            if (_autoStartBatchProcessingProcesses)
            {
                // The mailroom path is resolved only when auto-start is enabled, and a registry
                // value must name an existing file.
                var mrPath = Configuration.Instance.RegistryKeyMailroomProcessFilePath;
                if (mrPath != null)
                {
                    if (!File.Exists(mrPath))
                    {
                        _logger.LogScheduler(LogLevel.Warning, "wrong MailroomProcess Path in Registry");
                        throw new Exception("Could not find the Mailroom Process Path in Registry");
                    }
                    _logger.LogScheduler(LogLevel.Debug, "MailroomProcessExePath = " + mrPath);
                }
                else
                {
                    // The fallback climbs from the assembly directory to a fixed relative
                    // location; if MailroomProcess.exe is not there, mrPath becomes null and the
                    // check below throws.
                    mrPath = SchedulerHelperClass.GetAssemblyPath();
                    if (mrPath.Contains("Test"))
                    {
                        mrPath = Path.Combine(mrPath, @"..\..\bin");
                        mrPath = Path.GetFullPath(mrPath);
                    }
                    mrPath = Path.Combine(mrPath, @"..\..\Integration\Ascent7\Tourmalet\MailroomProcess\bin");
                    mrPath = Path.GetFullPath(mrPath);
                    mrPath = Path.Combine(mrPath, "MailroomProcess.exe");
                    if (File.Exists(mrPath))
                    {
                        _logger.LogScheduler(LogLevel.Debug, "Found MailroomProcessExe with Assembly");
                    }
                    else
                    {
                        mrPath = null;
                    }
                }
                if (mrPath == null)
                {
                    _logger.LogScheduler(LogLevel.Warning, "Cannot start BatchProcessingManager because path for BatchProcessingProcess is not initialized!");
                    throw new Exception("Cannot start BatchProcessingManager because path for BatchProcessingProcess is not initialized!");
                }
                // The static path is assigned before the manager is started.
                BatchProcessingProxy.BatchProcessingProcessPath = mrPath;
                _batchProcessingManager.Start();
            }
        }

        /// <summary>
        /// Starts the partition manager at most once. If Start throws, the flag stays false, so the
        /// next CreateSession or ProcessTask tries again, and the mutex is released in finally
        /// either way.
        /// </summary>
        private void Initialize()
        {
            try
            {
                _initializationMutex.WaitOne();
                if (!_schedulerInitialized)
                {
                    _partitionManager.Start();
                    _schedulerInitialized = true;
                }
            }
            catch (Exception exp)
            {
                _logger.LogScheduler(LogLevel.Warning, exp.Message);
                throw new FaultException(exp.Message);
            }
            finally
            {
                _initializationMutex.ReleaseMutex();
            }
        }


        /// <summary>
        /// Close does not clear _schedulerInitialized, so later calls do not start the partition
        /// manager again.
        /// </summary>
        public void Close()
        {
            try
            {
                _logger.LogScheduler(LogLevel.Info, "Close - Begin Stop all");
                Console.WriteLine("Finalize...");

                // First stop BatchProcessingProxies
                _batchProcessingManager.StopAllBatchProcessingProxies();

                // Second stop ResourceBroker & Partitions
                _partitionManager.StopAll();

                _logger.LogScheduler(LogLevel.Info, "Close - End Stop all");
            }
            catch (Exception exp)
            {
                _logger.LogScheduler(LogLevel.Warning, exp.Message);
                throw new FaultException(exp.Message);
            }
        }

        #region private methods

        /// <summary>
        /// Registering an id that already exists leaves the stored object unchanged, so a client
        /// must call Deinitialize before new codes take effect.
        /// </summary>
        private void AddActivationObject(int clientId, InitSchedulerObject activationObject)
        {
            _activationObjectMutex.WaitOne();
            if (!_clientActivationCodes.ContainsKey(clientId))
            {
                _clientActivationCodes.Add(clientId, activationObject);
            }
            _activationObjectMutex.ReleaseMutex();
        }

        /// <summary>
        /// Removing an unknown id does nothing. Sessions still mapped to the removed client stay in
        /// _sessionClientMapping, and GetActivationCodes returns null for them.
        /// </summary>
        private void RemoveActivationObject(int clientId)
        {
            _activationObjectMutex.WaitOne();
            if (_clientActivationCodes.ContainsKey(clientId))
            {
                _clientActivationCodes.Remove(clientId);
            }
            _activationObjectMutex.ReleaseMutex();
        }

        /// <summary>
        /// A session id that is already mapped keeps its first client.
        /// </summary>
        private void Map(int sessionId, int clientId)
        {
            _activationObjectMutex.WaitOne();
            if (!_sessionClientMapping.ContainsKey(sessionId))
            {
                _sessionClientMapping.Add(sessionId, clientId);
            }
            _activationObjectMutex.ReleaseMutex();
        }

        private void Unmap(int sessionId)
        {
            _activationObjectMutex.WaitOne();
            if (_sessionClientMapping.ContainsKey(sessionId))
            {
                _sessionClientMapping.Remove(sessionId);
            }
            _activationObjectMutex.ReleaseMutex();
        }

        /// <summary>
        /// Two lookups: session to client, then client to codes. For example, session 7 mapped to
        /// client 3 gives null if client 3 has been deinitialized, and an unmapped session also
        /// gives null.
        /// </summary>
        private InitSchedulerObject GetActivationCodes(int sessionId)
        {
            InitSchedulerObject codes = null;
            _activationObjectMutex.WaitOne();
            if (_sessionClientMapping.ContainsKey(sessionId))
            {
                int clientId = _sessionClientMapping[sessionId];
                if (_clientActivationCodes.ContainsKey(clientId))
                {
                    codes = _clientActivationCodes[clientId];
                }
            }
            _activationObjectMutex.ReleaseMutex();
            return codes;
        } 

        #endregion
        
        #region IScheduler Member

        /// <summary>
        /// Only registers the client's activation object; unlike the parameterless overload, it
        /// does not start the partition manager.
        /// </summary>
        public void Initialize(InitSchedulerObject initSchedulerObject, int clientId)
        {
            try
            {
                AddActivationObject(clientId, initSchedulerObject);
            }
            catch (Exception exp)
            {
                _logger.LogScheduler(LogLevel.Warning, "Initialize: " + exp.Message);
                throw new FaultException(exp.Message);
            }
        }

        public void Deinitialize(int clientId)
        {
            try
            {
                RemoveActivationObject(clientId);
            }
            catch (Exception exp)
            {
                _logger.LogScheduler(LogLevel.Warning, "Deinitialize: " + exp.Message);
                throw new FaultException(exp.Message);
            }
        }

        
        public static SchedulerImpl Instance { get; private set; }

        
        /// <summary>
        /// A null batch info is ignored without error; other failures become faults without being
        /// logged.
        /// </summary>
        public void SetBatchInfo(BatchStructureInfo batchStructureInfo, int sessionId)
        {
            try
            {
                if (batchStructureInfo != null)
                {
                    _partitionManager.SetBatchInfo(batchStructureInfo, sessionId);
                }
            }
            catch (Exception exp)
            {
                throw new FaultException(exp.Message);
            }
        }

        /// <summary>
        /// Forwards straight to the partition manager, without lazy start-up and without converting
        /// exceptions to faults.
        /// </summary>
        public PartitionInfo[] GetPartitionInfos()
        {
            return _partitionManager.GetPartitionInfos();
        }

        public void ProcessTask(SchedulerTask schedulerTask, int sessionId)
        {
            try
            {
                if (!_schedulerInitialized)
                {
                    Initialize();
                }
                // Load balancing is on only when the session's client is registered and its codes
                // are empty; an unmapped session gives null codes and so false. The same flag is
                // passed for both boolean parameters.
                InitSchedulerObject codes = GetActivationCodes(sessionId);
                bool loadBalancing = codes != null && codes.CodesEmpty;
                // The metrics started here are stopped in WaitForTaskCompletion when the finished
                // task comes back.
                schedulerTask.Metrics = MetricsExtensions.StartNew();
                _partitionManager.ProcessTask(schedulerTask, sessionId, loadBalancing, loadBalancing);
            }
            catch (Exception exp)
            {
                _logger.LogScheduler(LogLevel.Warning, "Process Task: " + exp.Message);
                throw new FaultException(exp.Message);
            }
        }

        /// <summary>
        /// Blocks in the partition manager for the session's result. The metrics are stopped only
        /// when both the result and its Metrics are non-null.
        /// </summary>
        public SchedulerTask WaitForTaskCompletion(int sessionId)
        {
            SchedulerTask res;
            try
            {
                res = _partitionManager.WaitForTaskCompletion(sessionId);
            }
            catch (Exception exp)
            {
                _logger.LogScheduler(LogLevel.Warning, "Process Task: " + exp.Message);
                throw new FaultException(exp.Message);
            }
            if (res !=null && res.Metrics != null)
            {
                res.Metrics.Stop();   
            }
            return res;
        }

        /// <summary>
        /// Reads and writes the partition manager's core limit directly, with no checks here.
        /// </summary>
        public int MaxUsedCores
        {
            get
            {
                return _partitionManager.MaxCpuCores;
            }
            set
            {
                _partitionManager.MaxCpuCores = value;
            }
        }

        /// <summary>
        /// Starts the partition manager on first use, then creates the session and maps it to the
        /// caller's client id.
        /// </summary>
        public int CreateSession(string projectName, int processId, int clientId)
        {
            try
            {
                _logger.LogScheduler(LogLevel.Info, "Begin CreateSession");
                if (!_schedulerInitialized)
                {
                    Initialize();
                }
                // Counter updates have their own empty catch, so a counter failure (for example
                // when counter setup failed in the constructor) does not stop the session from
                // being created.
                try
                {
                   
                    SchedulerHelperClass.NumberOfSessions.Increment();
                    SchedulerHelperClass.NumberOfBatchesProcessed.Increment();
                    SchedulerHelperClass.FloatAvgNumberOfBatches.Increment();
                }
                catch
                {
                }
                
                
                int sessionId = _partitionManager.CreateSession(projectName, processId);
                _logger.LogScheduler(LogLevel.Info, "End CreateSession: ID = " + sessionId);
                // The mapping is added only after the partition manager has returned an id; if
                // session creation throws, no mapping is made.
                Map(sessionId, clientId);
                return sessionId;
            }
            catch (Exception exp)
            {
                _logger.LogScheduler(LogLevel.Warning, "Create Session: " + exp.Message);
                throw new FaultException(exp.Message);
            }
        }

        public void CancelSession(int sessionId)
        {
            try
            {
                _partitionManager.CancelSession(sessionId);
            }
            catch (Exception exp)
            {
                _logger.LogScheduler(LogLevel.Warning, "Cancel Session: " + exp.Message);
                throw new FaultException(exp.Message);
            }
        }

        /// <summary>
        /// The session counter is decremented before the partition manager closes the session, so
        /// it drops even when the close then fails.
        /// </summary>
        public void CloseSession(int sessionId)
        {
            try
            {
                SchedulerHelperClass.NumberOfSessions.Decrement();
            }
            catch
            {
            }
            
            try
            {
                _partitionManager.CloseSession(sessionId);
                // Unmap runs only after a successful close, so a failed close leaves the session
                // mapped to its client.
                Unmap(sessionId);
            }
            catch (Exception exp)
            {
                _logger.LogScheduler(LogLevel.Warning, "Close Session: " + exp.Message);
                throw new FaultException(exp.Message);
            }
        }

        /// <summary>
        /// Overwrites the static path chosen in the constructor without checking that the file
        /// exists.
        /// </summary>
        public void SetExtractionProcessPath(string epPath)
        {
            ExtractionProcessProxy.ExtractionProcessPath = epPath;
        }

        /// <summary>
        /// Overwrites the static mailroom path with no existence check; a manager already started
        /// in the constructor is not restarted here.
        /// </summary>
        public void SetBatchProcessingProcessPath(string bppPath)
        {
            BatchProcessingProxy.BatchProcessingProcessPath = bppPath;
        }
        #endregion

        #region Implementation of IActivationCodesProvider

        /// <summary>
        /// Walks the registered activation objects, skipping nulls. The first one with non-empty
        /// codes is returned at once; otherwise the last empty one seen is returned, or null if
        /// none. For example, with client 1 empty and client 2 non-empty, client 2's object is
        /// returned. Which object counts as first follows the dictionary's enumeration order.
        /// </summary>
        public InitSchedulerObject ActivationCodes
        {
            get
            {
                InitSchedulerObject profileActivationObject = null;
                InitSchedulerObject defaultActivationObject = null;


                _activationObjectMutex.WaitOne();
                foreach (var iso in _clientActivationCodes.Values.Where(iso=>iso!=null))
                {
                    if (iso.CodesEmpty)
                    {
                        defaultActivationObject = iso;
                    }
                    else
                    {
                        profileActivationObject = iso;
                        break;
                    }
                }
                _activationObjectMutex.ReleaseMutex();
                return profileActivationObject ?? defaultActivationObject;
            }
        }

        #endregion
    }

    /// <summary>
    /// SchedulerImpl implements this interface and hands itself to ExtractionProcessProxy in its
    /// constructor.
    /// </summary>
    public interface IActivationCodesProvider
    {
        InitSchedulerObject ActivationCodes { get; }
    }
}
