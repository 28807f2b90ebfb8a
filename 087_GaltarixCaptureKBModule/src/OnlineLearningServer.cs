/*
 * Runs a knowledge-base online learning module against batches taken from a batch manager. The
 * constructor sets up the OEM, licensing, logging and an OnlineLearningManager. Login creates the
 * batch manager and a reporting session. Each ProcessBatch call opens batches and wraps each one
 * in a MailroomBatch. It loads the matching project and hands every eligible document's XDoc to
 * the learning manager. It then closes the batch as updated, suspended or errored. The static
 * Terminate flag and TerminateWaitingSignal are shared by every instance and by both managers, and
 * StopBatch sets them. Progress and log output reach the host through the public events.
 */
using ACDB;
using Galtarix.Capture.SDK.CustomModule;
using Galtarix.Cascade.Image;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Capture.BatchData;
using Galtarix.Capture.BatchData.Interfaces;
using Galtarix.Capture.Mailroom.BatchData;
using Galtarix.Capture.Mailroom.Common.Logging;
using Galtarix.Mailroom.Common;
using Galtarix.Mailroom.NewSamples;
using Galtarix.Mailroom.NewSamples.NewSamples;
using Galtarix.Mailroom.Logger;
using Galtarix.Shared;
using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using static Galtarix.Capture.Mailroom.Common.Global;
using Galtarix.Mailroom.Reporting.Session;
using Galtarix.Reporting.Integration;
using Galtarix.Licensing;
using Galtarix.OEM;
using Galtarix.Capture.BatchDef;
using Galtarix.Capture.Backend;

namespace Galtarix.Capture.KBModule
{
    public class OnlineLearningServer : IDisposable
    {

        public static bool StopBackgroundThreads = false;
        /// <summary>
        /// One static signal shared by all instances; the constructor hands this same object to the
        /// learning manager and the new-samples manager, so StopBatch's SetSignal reaches them as
        /// well.
        /// </summary>
        public static FileFunctions.clsSignal TerminateWaitingSignal = new FileFunctions.clsSignal();

        /// <summary>
        /// Delegate types for the events below; each event is raised only after a null check, so
        /// having no subscriber is allowed.
        /// </summary>
        public delegate void LogEventEventHandler(LogLevels type, string info);
        public delegate void BatchOpenEventHandler(string batchName, string batchClass);
        public delegate void BatchClosedEventHandler(bool bTerminate, string strDescription);
        public delegate void DetailedDescriptionEventHandler(LogLevels errType, string strFunction, string strDescription);
        public delegate void NumberOfDocumentsEventHandler(int numberOfDocuments, int docId);
        public delegate void BatchAvailableEventHandler();

        public event LogEventEventHandler LogEvent;
        public event BatchOpenEventHandler BatchOpen;
        public event BatchClosedEventHandler BatchClosed;
        public event DetailedDescriptionEventHandler DetailedDescription;
        public event NumberOfDocumentsEventHandler NumberOfDocuments;
        public event BatchAvailableEventHandler BatchAvailable;

        /// <summary>
        /// Static, so it is shared by every instance. StopBatch sets it, and so does PrepareBatch
        /// for a rejected batch in monitoring mode. The batch loop, the per-document loop and the
        /// choice between a suspended and an updated close all read it.
        /// </summary>
        public static bool Terminate;

        /// <summary>
        /// Key values passed one each to the three ActivateLicense calls in
        /// InitComponent_Licensing.
        /// </summary>
        private const int ProjectLicenseKeyPlaceholder = 0;
        private const int XDocLicenseKeyPlaceholder = 0;
        private const int ImageLicenseKeyPlaceholder = 0;

        /// <summary>
        /// The setter moves the BatchAvailable and BeforeBatchClose handlers from the old manager
        /// to the new one. Assigning null, as Logout and Dispose do, detaches them without
        /// disposing the manager.
        /// </summary>
        IBatchManager BatMan { get { return _batMan; } set { if (_batMan != null) { _batMan.BatchAvailable -= OBatManBatchAvailable; _batMan.BeforeBatchClose -= BeforeBatchClose; } _batMan = value;  if (_batMan != null) { _batMan.BatchAvailable += OBatManBatchAvailable; _batMan.BeforeBatchClose += BeforeBatchClose; } } }

        private Galtarix.Capture.BatchData.Interfaces.IBatchManager _batMan;

        /// <summary>
        /// Sets the flag and the shared signal. A running ProcessBatch finishes its current
        /// document, skips the rest and closes the batch as suspended rather than updated.
        /// </summary>
        public static void StopBatch()
        {
            Terminate = true;
            TerminateWaitingSignal.SetSignal();
        }

        private KBLearningServer _withEventsFieldMoReportingSession;
        /// <summary>
        /// Same pattern as BatMan: swapping the session moves the ForwardDatabaseError handler, so
        /// only the current session reports database errors here.
        /// </summary>
        KBLearningServer ReportingSession { get { return _withEventsFieldMoReportingSession; } set { if (_withEventsFieldMoReportingSession != null){ _withEventsFieldMoReportingSession.ForwardDatabaseError -= ReportingSession_ForwardDatabaseError; } _withEventsFieldMoReportingSession = value;  if (_withEventsFieldMoReportingSession != null){ _withEventsFieldMoReportingSession.ForwardDatabaseError += ReportingSession_ForwardDatabaseError; } } }

        private MailroomBatch _withEventsFieldMoBatch;
        /// <summary>
        /// Swapping the batch moves the Log handler, so only the batch currently being processed
        /// writes to this server's log.
        /// </summary>
        MailroomBatch Batch { get { return _withEventsFieldMoBatch; } set { if (_withEventsFieldMoBatch != null){ _withEventsFieldMoBatch.Log -= mailroomBatch_Log; } _withEventsFieldMoBatch = value;  if (_withEventsFieldMoBatch != null){ _withEventsFieldMoBatch.Log += mailroomBatch_Log; } } }

        /// <summary>
        /// Relays the batch manager's BatchAvailable notification to this class's own event.
        /// </summary>
        private void OBatManBatchAvailable()
        {
            if (BatchAvailable != null)
            {
                BatchAvailable();
            }
        }

        /// <summary>
        /// Returns null before Login has run and after Logout.
        /// </summary>
        public IBatchManager GetBatchManager()
        {
            return BatMan;
        }


        /// <summary>
        /// Limits the "no active batch" message to once per idle stretch; ProcessBatch resets it
        /// whenever a batch opens.
        /// </summary>
        private bool _noActiveBatchMessageDisplayed;
        /// <summary>
        /// Path of the project held in _currentProject; an empty string means no project is loaded
        /// and forces the next CheckAndLoadProject to load one.
        /// </summary>
        private string _currentProjectPath = "";
        private readonly string _captureAppTitle;

        /// <summary>
        /// When no OEM is passed, InitOem locates, loads and licenses it, and a failure throws.
        /// When one is passed, the caller's folder is stored and only the component licensing runs.
        /// Afterwards logger output is wired to the events and the learning manager is built.
        /// </summary>
        public OnlineLearningServer(IOEM_KBModuleServer oem = null, string oemFolder = "")
        {
            // Hooked first, so the reporting integration assembly can be found beside this
            // assembly whenever it is requested later.
            AppDomain.CurrentDomain.AssemblyResolve += CurrentDomain_AssemblyResolve;

            _captureAppTitle = AscentInfo.AppTitleWithoutVersion;

            // Created before the OEM is loaded: InitOem logs a refused licence through it.
            _serverLogger = new ServerLogger();

            if (oem == null)
            {
                if (!InitOem())
                {
                    throw new Exception("OEM initialization failed!");
                }
            }
            else
            {
                OEM = oem;
                OemPrivateFolder = oemFolder;
                InitComponent_Licensing();
            }

            // These handlers are attached only after OEM setup, so anything logged during InitOem
            // is not relayed through this class's events.
            _serverLogger.BatchManagerErrorLog += _serverLogger_BatchManagerErrorLog;
            _serverLogger.DetailedDescription += _serverLogger_DetailedDescription;
            _serverLogger.LogEvent += _serverLogger_LogEvent;

            // Both managers get the same static signal, so StopBatch reaches them too.
            _onlineLearningManager = new OnlineLearningManager(TerminateWaitingSignal);
            _onlineLearningManager.NewSamplesManager = new NewSamplesManager(TerminateWaitingSignal);
            _onlineLearningManager.Log += OnlineLearningManagerLog;
            _onlineLearningManager.SaveXFolderEvent += OnlineLearningManagerSaveXFolder;
        }

        /// <summary>
        /// Releases references and unhooks handlers through the property setters. The batch manager
        /// is not disposed here; Logout does that. The learning manager is the only object
        /// disposed.
        /// </summary>
        public void Dispose()
        {
            _currentProject = null;
            ReportingSession = null;
            Batch = null;
            BatMan = null;

            _onlineLearningManager.Log -= OnlineLearningManagerLog;
            _onlineLearningManager.SaveXFolderEvent -= OnlineLearningManagerSaveXFolder;
            _onlineLearningManager.Dispose();

            _serverLogger.BatchManagerErrorLog -= _serverLogger_BatchManagerErrorLog;
            _serverLogger.DetailedDescription -= _serverLogger_DetailedDescription;
            _serverLogger.LogEvent -= _serverLogger_LogEvent;
        }

        /// <summary>
        /// Forwards the logger's batch-manager errors to BatMan.WriteErrorLog with zeroed ref
        /// arguments. It dereferences BatMan, so it works only while a manager is set.
        /// </summary>
        private void _serverLogger_BatchManagerErrorLog(string strFunction, string exception)
        {
            int errorType = 0;
            int line = 0;
            bool eventSent = false;

            BatMan.WriteErrorLog(ref errorType, ref errorType, ref errorType, ref strFunction, ref line, ref exception, ref eventSent);
        }

        private void _serverLogger_DetailedDescription(LogLevels logType, string strFunction, string strDescription)
        {
            if (DetailedDescription != null)
            {
                this.DetailedDescription(logType, strFunction, strDescription);
            }
        }

        private void _serverLogger_LogEvent(LogLevels type, string info)
        {
            if (LogEvent != null)
            {
                this.LogEvent(type, info);
            }
        }

        /// <summary>
        /// Read straight from the batch manager, so it is valid only between Login and Logout.
        /// </summary>
        public bool BatchNotificationAvailable
        {
            get { return BatMan.BatchNotificationAvailable; }
        }


        private string OemPrivateFolder { get; set; }
        public IOEM_KBModuleServer OEM { get; private set; }
        private readonly OnlineLearningManager _onlineLearningManager;
        private readonly ServerLogger _serverLogger;
        private Galtarix.Cascade.Project.CscProject _currentProject;

        /// <summary>
        /// Forwards a batch's log entry, keeping the batch's own choice about showing it on the UI.
        /// </summary>
        private void mailroomBatch_Log(LogLevels eType, string strFunction, string strError, bool bShowOnUi)
        {
            _serverLogger.Log(eType, nameof(OnlineLearningServer), strFunction, strError, MethodStartEnd.None, bShowOnUi);
        }

        /// <summary>
        /// Finds the OEM resource folder and loads the OEM, then reads and applies license data and
        /// activates component licensing. Any failure returns false, and the constructor turns that
        /// into an exception.
        /// </summary>
        private bool InitOem()
        {
            string sSourceFolder = Assembly.GetExecutingAssembly().Location;
            // The folder part of the assembly path, without the trailing separator.
            sSourceFolder = Path.GetDirectoryName(sSourceFolder);

            var configFile = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile;
            // Without a configuration file OemPrivateFolder stays null. The existence check below
            // then tests the assembly folder plus a trailing separator, which exists, so that path
            // is used.
            if (!string.IsNullOrEmpty(configFile))
            {
                OemPrivateFolder = FileFunctions.GetPrivateFolder(configFile);
            }
               
            var oemInfo = new OEMInfo();

            string sFolder;

            // For an assembly folder D and a private folder name P, D\P is used when it exists,
            // and D otherwise.
            if (Directory.Exists(sSourceFolder + "\\" + OemPrivateFolder))
            {
                sFolder = sSourceFolder + "\\" + OemPrivateFolder;
            }
            else
            {
                sFolder = sSourceFolder;
            }

            try
            {
               // The same folder is passed as both arguments. An exception or a null result both
               // make InitOem return false.
               OEM = oemInfo.InitKBModuleServerResources(sFolder, sFolder);
               
               
            }
            catch (Exception)
            {
                return false;
            }
            if (OEM == null)
            {
                return false;
            }
            var provider = new clsLicenseProvider();
            
            string strErrorText = string.Empty;
            // A null result fails the setup. The provider's error text is logged only when it is
            // not empty, so a silent refusal returns false without a message.
            var license_data = provider.GetLicDataAC(OEM.MsgBoxTitle, ref strErrorText);
            if (license_data == null)
            {
                if (!string.IsNullOrEmpty(strErrorText))
                {
                    _serverLogger.Log(LogLevels.Error, nameof(OnlineLearningServer), "InitOEM", strErrorText, MethodStartEnd.None, true);
                }

                return false;
            }

            // The license data is applied to the OEM before the three component licences are
            // activated.
            OEM.License.SetLicense(license_data);
            if (!InitComponent_Licensing())
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Returns false and hands back the exception if creating the manager or logging in fails.
        /// The reporting session is then not started. On success the reporting session is built
        /// from the backend's site, station and user data.
        /// </summary>
        public bool Login(ref Exception errorException, bool bShowDialog, string userName, string password, bool reportingEnabled, bool bNoBoost = false)
        {
            bool renewDebugLogFile = false;

            try
            {
                // The log file name depends on OEM.LogFilePrefix. If it cannot be created, the
                // flag suppresses logging in the failure path below.
                _serverLogger.CreateDailyLogfileName(OEM.LogFilePrefix);
            }
            catch (Exception)
            {
                renewDebugLogFile = true;
            }

            string dllFileName;
            ACBatchManager acBatchManager;

            try
            {
                dllFileName = Path.GetFileName(Assembly.GetEntryAssembly().Location);
              
                acBatchManager = new ACBatchManager("LCI.KBModule", dllFileName, ((IOEM_Base)OEM).GaltarixVersion);
                acBatchManager.ByPassBoost = bNoBoost;
                // Assigned before the login call, so the manager's events are already hooked when
                // the session starts.
                BatMan = acBatchManager;
                BatMan.LoginToRuntimeSession(bShowDialog, userName, password, true);
                _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), "Login", string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.Log_VersionInfo, OEM.MsgBoxTitle, OEM.GaltarixVersion), MethodStartEnd.None, true);
                _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), "Login", string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.Info_LoginToAscentSuccessful, _captureAppTitle), MethodStartEnd.None, true);

                // With a reliable file system configured, the HA file helpers get the backend's
                // retry limit and delay, and both values are logged.
                if (CaptureBackend.Default.Configuration.ReliableFileSystem)
                {
                    HAFileOperations.InitializeHAParameters(true, CaptureBackend.Default.Configuration.MaxRetrySeconds,
                                                          CaptureBackend.Default.Configuration.MillisecondsBetweenTries);

                    _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), "Login", Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.Info_RunningWithReliableFileSystem, MethodStartEnd.None, true);
                    _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), "Login", string.Format("MaxRetrySeconds: {0}", CaptureBackend.Default.Configuration.MaxRetrySeconds), MethodStartEnd.None, true);
                    _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), "Login", string.Format("MilliSecondsBetweenTries: {0}", CaptureBackend.Default.Configuration.MillisecondsBetweenTries), MethodStartEnd.None, true);
                }
            }
            catch (Exception exc)
            {
                // When the daily log file could not be named, the error is only returned through
                // errorException and not written to the log.
                if (!renewDebugLogFile)
                {
                    _serverLogger.Log(LogLevels.Error, nameof(OnlineLearningServer), "Login", string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.Log_VersionInfo, OEM.MsgBoxTitle, OEM.GaltarixVersion), MethodStartEnd.None, true);
                    _serverLogger.Log(LogLevels.Error, nameof(OnlineLearningServer), "Login", exc.Message, MethodStartEnd.None, true);
                }
                errorException = exc;
                return false;
            }

            var reportingSessionInfo = Galtarix.Reporting.Integration.Reporting.CreateSessionInfo();
            reportingSessionInfo.AppId = "";
            reportingSessionInfo.ModuleName = MailroomBatch.eModuleType.KBModule.ToString();
            reportingSessionInfo.ModuleId = "LCI.KBModule";
            // SiteId is converted only when it is non-empty. A non-numeric value makes
            // Convert.ToInt32 throw here, outside the try block, so the exception leaves Login.
            if (!String.IsNullOrEmpty(CaptureBackend.Default.CaptureInfo.SiteId))
            {
                reportingSessionInfo.SiteId = Convert.ToInt32(CaptureBackend.Default.CaptureInfo.SiteId);
            }
            reportingSessionInfo.SiteName = CaptureBackend.Default.CaptureInfo.SiteName;
            reportingSessionInfo.Station = CaptureBackend.Default.Session.StationId;
            reportingSessionInfo.UserId = CaptureBackend.Default.Session.UserId;
            reportingSessionInfo.UserName = CaptureBackend.Default.Session.UserName;

            // The flag passed is true when the caller disabled reporting or the batch manager does
            // not support it. The session is started in both cases.
            ReportingSession = new KBLearningServer(!reportingEnabled || !BatMan.SupportsReporting);
            ReportingSession.Start(reportingSessionInfo);

            _serverLogger.Log(LogLevels.Debug, nameof(OnlineLearningServer), "Login", string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.Info_KCSupportsReporting, BatMan.SupportsReporting));

            return true;
        }

        /// <summary>
        /// Any exception from disposing the manager is swallowed, including the null reference when
        /// Login never succeeded. The reporting session is still enabled and stopped afterwards.
        /// </summary>
        public void Logout()
        {
            try
            {
                BatMan.Dispose();
                BatMan = null;
                _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), "Logout", string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.Info_LogoutFromAscentSuccessful, _captureAppTitle), MethodStartEnd.None, true);
            }
            catch (Exception)
            {
            }

            if (ReportingSession != null)
            {
                // The session may have been disabled for the last batch; Enable runs before Stop.
                ReportingSession.Enable();
                ReportingSession.Stop();
            }
        }

        /// <summary>
        /// A positive batchId selects monitoring mode: that one batch is opened, processed and the
        /// loop ends. Otherwise batches are opened one after another until none is available or
        /// Terminate is set. Exceptions are logged and the active batch is closed with an error;
        /// nothing is rethrown.
        /// </summary>
        public void ProcessBatch(int batchId, bool bDisplayNoActivateBatchMsg = false)
        {
            _serverLogger.CreateDailyLogfileName(OEM.LogFilePrefix);
            bool partialBatchRelease = false;

            var processMonitoring = batchId > 0;

            try
            {
                while (!Terminate)
                {
                    var open = processMonitoring
                        ? BatMan.BatchOpenById(batchId)
                        : BatMan.BatchOpenNext();

                    if (!open)
                    {
                        // A non-short-circuit OR: the message appears on the first empty poll
                        // after a batch, or on every empty poll when the caller asks. Two empty
                        // polls with the flag false log it once.
                        if (!_noActiveBatchMessageDisplayed | bDisplayNoActivateBatchMsg)
                        {
                            _noActiveBatchMessageDisplayed = true;
                            _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), "ProcessBatch", Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.NoActiveBatch, MethodStartEnd.None, true);
                        }

                        GC.Collect();
                        GC.WaitForPendingFinalizers();

                        return;
                    }

                    _noActiveBatchMessageDisplayed = false;

                    if (BatchOpen != null)
                    {
                        BatchOpen(BatMan.ActiveBatch.Name, BatMan.ActiveBatch.BatchClassName);
                    }

                    // A false result means PrepareBatch has already rejected and closed the batch,
                    // so it is not processed.
                    if (PrepareBatch(BatMan.ActiveBatch, processMonitoring, out partialBatchRelease))
                        ProcessActiveBatch();

                    GC.Collect();

                    if (processMonitoring)
                        break;
                }
            }
            catch (Exception exc)
            {
                _serverLogger.Log(LogLevels.Error, nameof(OnlineLearningServer), "ProcessBatch", exc.Message, MethodStartEnd.None, true);
                _serverLogger.Log(LogLevels.Error, nameof(OnlineLearningServer), "ProcessBatch", exc.StackTrace, MethodStartEnd.None, true);

                // The batch is closed with an error only if it is still open. partialBatchRelease
                // keeps false unless PrepareBatch got far enough to set it.
                if (BatMan.ActiveBatch != null)
                {
                    CloseBatchWithError(exc.Message, partialBatchRelease);
                }

                if (Batch != null)
                {
                    Batch.Dispose();
                }
            }
        }

        /// <summary>
        /// Wraps the active batch in a MailroomBatch and records its partial-release setting for
        /// the caller's error path. It then rejects the batch when it holds unsupported
        /// e-documents. On rejection it logs, raises BatchClosed, disposes the wrapper and returns
        /// false.
        /// </summary>
        private bool PrepareBatch(IBatch acdbBatch, bool terminateOnBatchClose, out bool partialBatchRelease)
        {
            string batchName = BatMan.ActiveBatch.Name;
            string batchClassName = BatMan.ActiveBatch.BatchClassName;

            _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), "PrepareBatch", string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.BatchOpened, batchName, batchClassName), MethodStartEnd.None, true);

            Batch = new MailroomBatch(null, acdbBatch, MailroomBatch.eModuleType.KBModule, false, ReportingSession);
            // Read before the document check, so ProcessBatch's error path can close the batch
            // with the right setting even if the check throws.
            partialBatchRelease = Batch.PartialBatchReleaseResolved;

            var batchErrorText = string.Empty;

            if (!Batch.CheckForSupportedEDocuments(ref batchErrorText))
            {
                _serverLogger.Log(LogLevels.Error, nameof(OnlineLearningServer), "InternalProcessActiveBatch", batchErrorText, MethodStartEnd.None, true);
                _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), "InternalProcessActiveBatch", string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.BatchRejected, batchName), MethodStartEnd.None, true);

                MailroomBatch.RejectBatchErrorCase(BatMan, Batch.PartialBatchReleaseResolved, batchErrorText);
                // Only in monitoring mode does a rejected batch set the static Terminate, and
                // BatchClosed then reports true.
                if (terminateOnBatchClose)
                {
                    Terminate = true;
                }


                if (BatchClosed != null)
                {
                    BatchClosed(Terminate, string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.BatchRejected, batchName));
                }

                Batch.Dispose();
                return false;
            }

            return true;
        }

        /// <summary>
        /// Processes one opened batch. It chooses reporting for this batch, loads the project and
        /// initialises the root folder, which throws on failure. It then resets statistics, opens
        /// the batch in reporting, runs learning if the project enables it, and closes the batch in
        /// reporting and in the manager.
        /// </summary>
        private void ProcessActiveBatch()
        {
            _serverLogger.CreateDailyLogfileName(OEM.LogFilePrefix);

            _serverLogger.Log(LogLevels.Debug, nameof(OnlineLearningServer), "ProcessActiveBatch", string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.Info_SuppressReporting, Batch.BatchMapping.CSS_SuppressReporting.ToString()));
            _serverLogger.Log(LogLevels.Debug, nameof(OnlineLearningServer), "ProcessActiveBatch", string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.Info_UseReportingForBatch, Batch.UseReportingForBatch.ToString()));
            
            // The reporting session is shared by all batches, so it is switched on or off again
            // for each one.
            if (Batch.BatchMapping.CSS_SuppressReporting || !Batch.UseReportingForBatch)
            {
                ReportingSession.Disable();
            }
            else
            {
                ReportingSession.Enable();
            }

            CheckAndLoadProject();

            string sErrorText = string.Empty;
            // A failure throws with the batch's error text, and ProcessBatch's catch closes the
            // batch with an error.
            if (!Batch.InitializeRootFolder(ref sErrorText))
            {
                Batch.Dispose();
                throw (new Exception(sErrorText));
            }

            // Statistics are reset before reporting opens the batch, so its counters start from
            // this session.
            Batch.XRootFolder.ResetDocumentSessionStatistics(CscXDocModuleStatistic.CscXDocServerKBLearning);

            var batchInfo = Batch.CreateBatchInfo();

            ReportingSession.OpenBatch(_currentProject, Batch.XRootFolder, batchInfo);

            var batchName = BatMan.ActiveBatch.Name;
            var batchClassName = BatMan.ActiveBatch.BatchClassName;

            if (!_currentProject.OLEnabled)
            {
                _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), "ProcessActiveBatch", Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.OnlineLearningNotEnabled, MethodStartEnd.None, true);
            }
            else
            {
                DoOnlineLearning(batchName, batchClassName);
            }

            // Checked after learning, so a stop requested mid-batch suspends it in both reporting
            // and the batch manager instead of marking it updated.
            if (Terminate)
            {
                ReportingSession.CloseBatch(Batch.XRootFolder, BatchState.Suspended);
                BatMan.BatchClose(Batch.PartialBatchReleaseResolved, DorvolinDbState.DORVOLIN_DB_SUSPENDED, 0, "");

                _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), "ProcessActiveBatch", string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.BatchSuspended, batchName, batchClassName), MethodStartEnd.None, true);
            }
            else
            {
                // The reporting state is Completed when the batch indexed by the manager's
                // UniqueID is true, and Ready otherwise.
                ReportingSession.CloseBatch(Batch.XRootFolder, Batch[BatMan.UniqueID] ? BatchState.Completed : BatchState.Ready);
                BatMan.BatchClose(Batch.PartialBatchReleaseResolved, DorvolinDbState.DORVOLIN_DB_UPDATED, 0, "");

                var strText = string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.BatchClosed, batchName, batchClassName);
                _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), "ProcessActiveBatch", strText, MethodStartEnd.None, true);
            }

            if (BatchClosed != null)
            {
                BatchClosed(Terminate, string.Format(Terminate ? Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.BatchSuspended : Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.BatchClosed, batchName, batchClassName));
            }

            Batch.Dispose();
        }

        /// <summary>
        /// Documents are numbered from 1 to the total count. Each pass checks Terminate, reports
        /// progress and skips documents that are missing, rejected, released or have rejected
        /// pages. Each remaining document goes to the learning manager and is marked completed.
        /// With 3 documents, progress goes (3,0), (3,1), (3,2) and then (3,3) if not stopped. With
        /// 0 documents only (0,0) is reported.
        /// </summary>
        private void DoOnlineLearning(string batchName, string batchClassName)
        {
            int documentCount = Batch.TotalACDocumentCount;

            MailroomDocument acDocument = null;

            try
            {
                _onlineLearningManager.InitBatch(_currentProject, batchName, batchClassName);

                for (int docId = 1; docId <= documentCount; docId++)
                {
                    // Cleared at the start of each pass, so an exception before the next document
                    // is fetched, such as one from a progress handler, does not reject the
                    // previous document.
                    acDocument = null;

                    if (Terminate)
                        break;

                    if (NumberOfDocuments != null)
                    {
                        this.NumberOfDocuments(documentCount, docId - 1);
                    }

                    acDocument = (MailroomDocument)Batch.GetIndexedACDocument(docId);

                    if (acDocument == null ||
                        acDocument.IsRejected ||
                        acDocument.Released ||
                        acDocument.HasRejectedPages)
                    {
                        continue;
                    }

                    var xDocument = acDocument.XDocInfo;
                    _onlineLearningManager.ProcessDoc(xDocument);
                    acDocument.SetCompleted();
                }

                // Cleared after the loop, so an exception from the final progress handler rejects
                // no document.
                acDocument = null;

                if (!Terminate && NumberOfDocuments != null)
                {
                    this.NumberOfDocuments(documentCount, documentCount);
                }
            }
            catch (Exception exc)
            {
                // acDocument holds the document being processed, if any. The exception is attributed to it
                // and it is rejected both in the batch and in reporting before the error reaches
                // ProcessBatch, which closes the batch with an error.
                if (acDocument != null)
                {
                    acDocument.Reject(exc.Message);
                    ReportingSession.RejectDocument(acDocument.XDocInfo.GUID, exc.Message, false);
                }

                throw;
            }

            // Reached only when the loop ends without an exception, including an early stop. Its
            // result gives the limit warnings and the copy counts logged below.
            var result = _onlineLearningManager.DeinitBatch();

            if (result.ClassificationDocCountReached)
            {
                var logText = string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.MaxDocCountReachedForClassification, OEM.ProductNameProjectBuilder);
                _serverLogger.Log(LogLevels.Warning, nameof(OnlineLearningServer), "DoOnlineLearning", logText, MethodStartEnd.None, true);
            }

            if (result.ExtrationDocCountReached)
            {
                var logText = string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.MaxDocCountReachedForExtraction, OEM.ProductNameProjectBuilder);
                _serverLogger.Log(LogLevels.Warning, nameof(OnlineLearningServer), "DoOnlineLearning", logText, MethodStartEnd.None, true);
            }

            if (result.LineItemMatchingLocatorDocCountReached)
            {
                var logText = string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.MaxDocCountReachedForLIMLoc);
                _serverLogger.Log(LogLevels.Warning, nameof(OnlineLearningServer), "DoOnlineLearning", logText, MethodStartEnd.None, true);
            }

            // Counts are logged only when above zero, so a batch that copied nothing adds no info
            // lines.
            if (result.GenericCount > 0)
            {
                var logText = string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.XDocsCopiedGeneric, result.GenericCount);
                _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), "DoOnlineLearning", logText, MethodStartEnd.None, true);
            }

            if (result.SpecificExtractionCount > 0)
            {
                var logText = string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.XDocsCopiedSpecific, result.SpecificExtractionCount);
                _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), "DoOnlineLearning", logText, MethodStartEnd.None, true);
            }

            if (result.ClassificationCount > 0)
            {
                var logText = string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.XDocsCopiedClassification, result.ClassificationCount);
                _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), "DoOnlineLearning", logText, MethodStartEnd.None, true);
            }

            if (result.DocsNotNeeded > 0)
            {
                var logText = string.Format(Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.XDocsSkipped, result.DocsNotNeeded);
                _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), "DoOnlineLearning", logText, MethodStartEnd.None, true);
            }
        }

        /// <summary>
        /// Works out the project path from the batch's custom published folder. The project is
        /// reloaded only when that path changed since the last batch; otherwise the loaded project
        /// is reused. The project is handed to the batch every time.
        /// </summary>
        private void CheckAndLoadProject()
        {
            string customDataFolder = Batch.get_CustomPublishedDataFolder("LCI.Mailroom");
            
            // Outside the capture 10 publish version, the custom published folder is used only when
            // it exists. An empty string lets get_ProjectPath fall back to its default location.
            if (Batch.BatchMapping.GetPublishCaptureVersion() != AscentInfo.AvailableCaptureVersion.KC10 && !Directory.Exists(customDataFolder))
            {
                customDataFolder = "";
            }

            string sProjectPath = Batch.get_ProjectPath(customDataFolder);
            if (_currentProjectPath != sProjectPath)
            {
                var activeConfigurationSet = Batch.ACBatchSetup.ACConfig.ActiveConfigurationSet;
                // Cleared before loading and set again only after Load succeeds. A load that
                // throws leaves it empty, which forces a reload for the next batch.
                _currentProjectPath = "";

                if (_currentProject == null)
                {
                    _currentProject = new CscProjectClass();
                }
                else
                {
                    // The existing project object is cleared and reused instead of being replaced.
                    _currentProject.Clear();
                }

                _currentProject.LoadOptions = CscLoadOptions.LOADOPTIONS_PRODUCTION;
                // The batch's configuration set is applied before Load.
                _currentProject.SetActiveConfigurationSet(activeConfigurationSet);
                _currentProject.Load(sProjectPath);

                if (_currentProject.ClassificationOnlineLearning.IsUseDynamicClassifiersInServerActive())
                {
                    _currentProject.LoadClassifiers(CscClassifierLoadLocation.CSCLOADCLASSIFIERLOCATION_PRODUCTION);
                    _serverLogger.Log(LogLevels.Debug, nameof(OnlineLearningServer), System.Reflection.MethodBase.GetCurrentMethod().Name, "Classifiers loaded to support dynamic classifiers in server.");
                }

                // Write a log, if the selected config set in the batch can not be found in the project
                _currentProjectPath = sProjectPath;
                bool bIsErrorMessage = false;
                // Compares the batch's configuration set with the one the project ended up with. A
                // message is logged only when the helper returns one, as a warning if it flags an
                // error.
                var logMessage = Galtarix.Mailroom.Common.ConfigurationSetHelper.GetConfigSetLogMessage(activeConfigurationSet, (string)_currentProject.ActiveConfigurationSet, ref bIsErrorMessage);
                if (logMessage != null)
                {
                    _serverLogger.Log(bIsErrorMessage ? LogLevels.Warning : LogLevels.Info, nameof(OnlineLearningServer), System.Reflection.MethodBase.GetCurrentMethod().Name, logMessage, MethodStartEnd.None, true);
                }
            }

            // Runs for every batch, whether or not the project was just reloaded.
            Batch.InitProject(_currentProject);
        }

        /// <summary>
        /// Logs, closes the batch in reporting with Error only when a batch wrapper with a root
        /// folder exists, and closes it in the manager with the error state and message. It then
        /// raises BatchClosed with the current Terminate value.
        /// </summary>
        private void CloseBatchWithError(string sError, bool partialBatchRelease)
        {
            _serverLogger.Log(LogLevels.Info, nameof(OnlineLearningServer), System.Reflection.MethodBase.GetCurrentMethod().Name, Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.BatchClosedWithError + " " + BatMan.ActiveBatch.Name, MethodStartEnd.None, true);

            if ((Batch != null) && (Batch.XRootFolder != null))
            {
                ReportingSession.CloseBatch(Batch.XRootFolder, BatchState.Error);
            }

            BatMan.BatchClose(partialBatchRelease, DorvolinDbState.DORVOLIN_DB_ERROR, 0, sError);

            if (BatchClosed != null)
            {
                this.BatchClosed(Terminate, Galtarix.Capture.KBModule.My.Resources.OnlineLearningServer_lng.BatchClosedWithError);
            }
        }

        /// <summary>
        /// Activates the project, XDoc and image components in that order. The first activation
        /// that throws makes it return false, and the rest are skipped.
        /// </summary>
        private bool InitComponent_Licensing()
        {
            CscProjectLicensing clsProjectLicensing;
            try
            {
                clsProjectLicensing = new CscProjectLicensingClass();
                clsProjectLicensing.ActivateLicense("Galtarix Development GmbH", "endless", "", ProjectLicenseKeyPlaceholder);
            }
            catch (Exception)
            {
                return false;
            }

            CscXDocLicensing clsXDocLicensing;
            try
            {
                clsXDocLicensing = new CscXDocLicensingClass();
                clsXDocLicensing.ActivateLicense("Galtarix Development GmbH", "endless", "", XDocLicenseKeyPlaceholder);
            }
            catch (Exception)
            {
                return false;
            }

            CscImageLicensing clsImageLicensing;
            try
            {
                clsImageLicensing = new CscImageLicensingClass();
                clsImageLicensing.ActivateLicense("Galtarix Development GmbH", "endless", "", ImageLicenseKeyPlaceholder);
            }
            catch (Exception)
            {
                return false;
            }

            return true;
        }

        internal void DeinitLicensing()
        {
            CscProjectLicensing clsProjectLicensing = new CscProjectLicensingClass();
            clsProjectLicensing.Disconnect();
        }

        /// <summary>
        /// Learning manager messages are always marked to be shown on the UI.
        /// </summary>
        private void OnlineLearningManagerLog(LogLevels logType, string functionName, string strError)
        {
            _serverLogger.Log(logType, nameof(OnlineLearningServer), functionName, strError, MethodStartEnd.None, true);
        }

        /// <summary>
        /// Saves the root XFolder when the learning manager asks, but only while a batch with an
        /// initialised root folder is open. It goes through the same HA helper class that Login
        /// configures for reliable file systems.
        /// </summary>
        private void OnlineLearningManagerSaveXFolder()
        {
            if (Batch != null && Batch.XRootFolder != null)
            {
                HAFileOperations.HA_SaveRootXFolder(Batch.XRootFolder);
            }
        }

        private static Assembly CurrentDomain_AssemblyResolve(object sender, ResolveEventArgs args)
        {
            // Only requests for the reporting integration assembly, by its simple name, are
            // redirected to the file next to this assembly. Every other name (its satellite
            // resources among them) returns null so the default resolution continues.
            if (string.Equals(new AssemblyName(args.Name).Name, "Galtarix.Reporting.Integration", StringComparison.OrdinalIgnoreCase))
            {
                // The folder is cut at the last backslash, so an assembly path of D\x.dll gives D.
                string sSourceFolder = Assembly.GetExecutingAssembly().Location;
                sSourceFolder = sSourceFolder.Substring(0, sSourceFolder.LastIndexOf('\\'));

                var assembly = Assembly.LoadFrom(sSourceFolder + @"\Galtarix.Reporting.Integration.dll");
                return assembly;
            }
            return null;
        }

        private void ReportingSession_ForwardDatabaseError(object sender, KBLearningServer.ForwardDatabaseErrorEventArgs e)
        {
            // Combines the database error's context, SQL statement and error text into one
            // labelled line, logged as an error.
            var sMessage = "Context: " + e.Database.Context + "; SQLStatement: " + e.Database.SqlStatement + "; ErrorText: " + e.Database.ErrorText;
            _serverLogger.Log(LogLevels.Error, nameof(OnlineLearningServer), "m_oReportingSession_ForwardDatabaseError", sMessage, MethodStartEnd.None, true);
        }

        /// <summary>
        /// Called through the BatMan event wiring with the state the batch is closing to.
        /// Statistics are saved only while a batch wrapper is set.
        /// </summary>
        private void BeforeBatchClose(DorvolinDbState newBatchState)
        {
            if (Batch != null)
            {
                Batch.SaveStatistics(newBatchState);
            }
        }
    }
}
