/*
 * Runs scheduler jobs against document folders inside one remotable server object. Every public
 * job method takes the static ServiceMutex, so only one job runs at a time across all instances in
 * the process, and most of them refresh _lastOperationTime, which IdleTime reads. A typical job
 * loads the project through ProjectLoader, loads the root folder and perhaps one document through
 * HAFileOperations, and raises the batch-initialize script event once per root folder path. It
 * then classifies, extracts, validates, separates, builds a PDF, runs online learning or does a
 * fuzzy database search, and saves the results. OCR uses a page recognizer that is created on
 * first use; OCR requests raised by the loader go through the same PerformOcr method.
 * ActivateLicense decrypts the pipe-separated license codes field by field and hands them to the
 * component licensing objects.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Text;
using System.Threading;

using Galtarix.Cascade.Image;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Licensing;
using Galtarix.Mailroom.Common;
using Galtarix.Mailroom.NewSamples;
using Galtarix.Mailroom.Shared.Action;
using Galtarix.Memphis.Forms;
using Galtarix.Memphis.FR;
using Galtarix.Server.Scheduler.Interface;
using Galtarix.Shared;
using FileFunctions = Galtarix.Shared.FileFunctions;
using CscXDocument = Galtarix.Cascade.XDoc.CscXDocument;
using CscXFolder = Galtarix.Cascade.XDoc.CscXFolder;
using IMpsRecogProfile = Galtarix.Memphis.FR.IMpsRecogProfile;
using modMain = Galtarix.Mailroom.Common.modMain;

namespace Galtarix.Server.Extraction
{
    public partial class ExtractionServer : MarshalByRefObject
    {
        #region Members

        /// <summary>
        /// Triple DES provider used only by Decrypt, which builds a single decryptor from _chabi
        /// and _iV the first time it runs and keeps it in _decryptor.
        /// </summary>
        private readonly TripleDESCryptoServiceProvider _tdes = new TripleDESCryptoServiceProvider();

        /// <summary>
        /// Shared logger; every message written through it is tagged with _processId.
        /// </summary>
        private readonly SchedulerLogger     _logger;
        /// <summary>
        /// Owns the loaded project, the action items and the toolkit licensing. Each job calls
        /// LoadProject on it before it touches RootFolder or a document.
        /// </summary>
        private readonly ProjectLoader       _projectLoader;        
        /// <summary>
        /// Id of the current OS process, read once in the constructor and stamped on every log
        /// entry.
        /// </summary>
        private readonly int                 _processId;
        /// <summary>
        /// Set only through the Metrics property and may be null. StartMetrics, EndMetrics and
        /// InternalGeneratePdf skip their timing work when it is null (the PDF path also skips it
        /// when the list is empty).
        /// </summary>
        private List<IMetrics>               _metrics;

        /// <summary>
        /// Key bytes for Decrypt, assigned in ActivateLicense before any Decrypt call there.
        /// </summary>
        private byte[]                       _chabi;

		/// <summary>
		/// Path of the root folder whose batch-initialize event was last raised. Together with
		/// _batchInitialized it lets CheckFireApplicationInitializeBatch skip repeat calls for the
		/// same path.
		/// </summary>
		private string                       _currentRootFolderFilename = null;
        /// <summary>
        /// Initialization vector paired with _chabi when the decryptor is created.
        /// </summary>
        private byte[]                       _iV;
        /// <summary>
        /// Set to true by PerformOcr when recognition fails and cleared at the start of
        /// InternalProcessDocument. IsFrError lets callers read it.
        /// </summary>
        private bool                         _isFrError;
        /// <summary>
        /// Time of the last completed operation; IdleTime measures from here.
        /// </summary>
        private DateTime                     _lastOperationTime;
        /// <summary>
        /// Backing field of PageRecognizing; null until InternalLoadRecognizer runs and again after
        /// InternalUnloadRecognizer.
        /// </summary>
        private MpsPageRecognizing           _withEventsField_mPageRecognizing;
        /// <summary>
        /// Recognition process limit, applied to each new recognizer and pushed to an existing one
        /// by SetMaximumRecognitionProcesses.
        /// </summary>
        private int                          _maxRecognitionProcesses;
        /// <summary>
        /// Backing field of RootFolder.
        /// </summary>
        private CscXFolder                   _withEventsField_mRootFolder;
        /// <summary>
        /// Message text of the last OCR failure. InternalProcessDocument uses it instead of its own
        /// step message when _isFrError is set.
        /// </summary>
        private String                       _sOcrError = string.Empty;
        /// <summary>
        /// Created lazily on the first Decrypt call and reused for all later calls.
        /// </summary>
        private ICryptoTransform              _decryptor = null;
        /// <summary>
        /// When set, InternalProcessDocument builds ToolkitLicensing around this provider instead
        /// of using the default constructor.
        /// </summary>
        private ILicenseProvider _unitTestLicenseProvider = null;

        /// <summary>
        /// Static, so the lock is shared by every ExtractionServer in the process, not only by this
        /// instance.
        /// </summary>
        private static readonly object ServiceMutex = new object();

        /// <summary>
        /// Becomes true after the first CheckFireApplicationInitializeBatch call that gets past its
        /// early return, whether the event succeeded or threw.
        /// </summary>
        private bool _batchInitialized = false;
        #endregion

        #region Properties

        /// <summary>
        /// Sets the thread culture, records the process id, creates the project loader and
        /// subscribes to its three events. It also stamps _lastOperationTime, so IdleTime counts
        /// from construction until the first job runs.
        /// </summary>
        public ExtractionServer()
        {
            // Configure threads culture equal to OS culture.
            try
            {
                // Culture setup reads the given registry path. Any exception is swallowed so that
                // a bad or missing setting cannot stop the server from being created.
                Culture.InitializeCultureForService(@"SOFTWARE\Galtarix\Transformation\4.0");
            }
            catch (Exception)
            {
                // Ignore any irregularities.
            }

			// Read once here; every later log call reuses this value.
			_processId = Process.GetCurrentProcess().Id;
            _logger = SchedulerLogger.GetInstance();
            _projectLoader = new ProjectLoader();
            // The loader's events are forwarded: LoadingProject goes to the static event, Log goes
            // to the scheduler logger, and PerformOcr goes to this class's OCR routine.
            _projectLoader.LoadingProject += (_projectLoader_OnLoadingProject);
            _projectLoader.Log += _projectLoader_OnLog;
            _projectLoader.PerformOcr += _projectLoader_OnPerformOcr;
            _lastOperationTime = DateTime.Now;		
        }

        /// <summary>
        /// Finalizer that detaches the handlers added in the constructor, so the loader no longer
        /// holds delegates into this object.
        /// </summary>
        ~ExtractionServer()
        {            
            _projectLoader.LoadingProject -= (_projectLoader_OnLoadingProject);
            _projectLoader.Log -= _projectLoader_OnLog;
            _projectLoader.PerformOcr -= _projectLoader_OnPerformOcr;
        }

        /// <summary>
        /// Write-only. The list is looked up by type with GetMetrics&lt;T&gt;() in the metrics
        /// helpers and in InternalGeneratePdf.
        /// </summary>
        public List<IMetrics> Metrics
        {
            set { _metrics = value; }
        }

        /// <summary>
        /// Write-only hook read when ToolkitLicensing is first created in InternalProcessDocument.
        /// </summary>
        public ILicenseProvider UnitTestLicenseProvider
        {
            set { _unitTestLicenseProvider = value; }
        }

        /// <summary>
        /// All recognizer assignments go through this setter, including null in
        /// InternalUnloadRecognizer.
        /// </summary>
        private MpsPageRecognizing PageRecognizing
        {
            get { return _withEventsField_mPageRecognizing; }
            set
            {
                // The previous and the new recognizer are handed to WireRecognizer before the
                // field is replaced, so it sees both values.
                WireRecognizer(_withEventsField_mPageRecognizing, value);
                _withEventsField_mPageRecognizing = value;
            }
        }

        /// <summary>
        /// Holds the folder loaded by FireBatchClose, FireBatchOpen and InternalProcessFolder.
        /// Those methods set it to null on failure, and InternalProcessFolder also does so on
        /// success. RootFolderFolderAdded reads it.
        /// </summary>
        private CscXFolder RootFolder
        {
            get { return _withEventsField_mRootFolder; }
            set { _withEventsField_mRootFolder = value; }
        }

        #endregion

        #region event handlers

        /// <summary>
        /// Runs the loader's OCR requests through PerformOcr, so they share the recognizer, the
        /// ProcessedPages event and the _isFrError flags with OCR started from
        /// InternalProcessDocument.
        /// </summary>
        void _projectLoader_OnPerformOcr(object sender, PerformOcrEventHandlerArgs e)
        {
            PerformOcr(e.XDocument, e.PageIndex, e.ProfileId);
        }

        /// <summary>
        /// Loader messages go to the extraction log with the loader's level and this process id.
        /// </summary>
        void _projectLoader_OnLog(object sender, LogEventHandlerArgs args)
        {
            _logger.LogExtractionProcess(args.LogLevel, _processId, args.Message);
        }

        /// <summary>
        /// Re-raises the loader's loading notification as the static LoadingProject event, but only
        /// when it has subscribers.
        /// </summary>
        void _projectLoader_OnLoadingProject(object sender, EventArgs args)
        {
            if (LoadingProject != null)
            {
                LoadingProject();
            }
        }

        #endregion // event handlers

        /// <summary>
        /// These start and finish events are static, so their subscribers are shared by every
        /// instance. They are raised inside the mutex-protected job methods.
        /// </summary>
        public delegate void SeparatingStartedEventHandler();

        public static event SeparatingStartedEventHandler SeparatingStarted;

        public delegate void SeparatingFinishedEventHandler();

        public static event SeparatingFinishedEventHandler SeparatingFinished;


        public delegate void ProcessingStartedEventHandler();

        public static event ProcessingStartedEventHandler ProcessingStarted;

        public delegate void ProcessingFinishedEventHandler();

        public static event ProcessingFinishedEventHandler ProcessingFinished;

        public delegate void OnlineLearningStartedEventHandler();

        public static event OnlineLearningStartedEventHandler OnlineLearningStarted;

        public delegate void OnlineLearningFinishedEventHandler();

        public static event OnlineLearningFinishedEventHandler OnlineLearningFinished;


        /// <summary>
        /// Instance event raised by PerformOcr with the number of pages just recognized.
        /// </summary>
        public delegate void ProcessedPagesEventHandler(int processedPageCount);

        public event ProcessedPagesEventHandler ProcessedPages;

        public delegate void UnloadAllRequestedEventHandler();

        public delegate void LoadingProjectEventHandler();

        /// <summary>
        /// Static event re-raised from the loader's LoadingProject notification.
        /// </summary>
        public static event LoadingProjectEventHandler LoadingProject;

        #region Methods
        /// <summary>
        /// Passes the knowledge-base license string to the loader under the shared lock.
        /// </summary>
        public void AssignLicenseStringToProject(string strKnwBaseLicString)
        {
            bool lockTaken = false;
            try
            {
                // Monitor.Enter with lockTaken, paired with the check in finally, means Exit is
                // called only when the lock was really acquired. Every locked method in this class
                // uses this pattern.
                Monitor.Enter(ServiceMutex, ref lockTaken);
                _projectLoader.KnwBaseLicString = strKnwBaseLicString;
                _lastOperationTime = DateTime.Now;
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(ServiceMutex);
                }
            }
        }

        /// <summary>
        /// Whole minutes since the last operation. Convert.ToInt32 rounds a double to the nearest
        /// integer with ties going to even, so 2.5 minutes gives 2 and 3.5 minutes gives 4.
        /// </summary>
        public int IdleTime()
        {
            return Convert.ToInt32(DateTime.Now.Subtract(_lastOperationTime).TotalMinutes);
        }

        /// <summary>
        /// Tears down the recognizer, then disposes the project loader, both under the lock.
        /// </summary>
        public void Deinitialize()
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(ServiceMutex, ref lockTaken);
                // Deinit runs on the recognizer before it is detached through the PageRecognizing
                // setter.
                InternalUnloadRecognizer();
                _projectLoader.Dispose();
                _lastOperationTime = DateTime.Now;
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(ServiceMutex);
                }
            }
            // The forced collection runs after the lock is released, so other callers are not
            // blocked while finalizers run.
            GC.Collect();
            GC.WaitForPendingFinalizers();
        }

        public void DeinitializeProject()
        {
            // Passes straight to the loader without taking ServiceMutex.
            _projectLoader.DeinitializeProject();
        }

        /// <summary>
        /// Returning null gives the remoted object an unlimited lease, so remoting never ends its
        /// lifetime because of idle time.
        /// </summary>
        public override object InitializeLifetimeService()
        {
            return null;
        }
        #region auto server
        /// <summary>
        /// Classify, extract classification fields and validate a s single document.
        /// </summary>
        /// <param name="schedulerTask"></param>
        /// <param name="bEmptyActivationCodes">This parameter used to pass condition from the caller that 
        /// classification was completed successfully.</param>
        public void ProcessFolderDocument(SchedulerTask schedulerTask, bool bEmptyActivationCodes)
        {
            // Declared outside the try so the objects can still be released after the lock has
            // been let go.
            CscXDocument objXDoc;
            CscXFolder objRootFolder;
            CscXDocInfo objInfo;
            
            bool lockTaken = false;
            try
            {
                Monitor.Enter(ServiceMutex, ref lockTaken);
                // The project is loaded or refreshed for this task before anything reads
                // _projectLoader.Project.
                _projectLoader.LoadProject(_metrics, schedulerTask, schedulerTask.TrackActionItems);

                if (ProcessingStarted != null)
                {
                    ProcessingStarted(); // -TFS 104149: Dec 3
                }

                try
                {
                    // Each load step below has its own try/catch. It rethrows with a prefix naming
                    // the step and the path or index involved, and keeps the original as the inner
                    // exception.
                    _logger.LogExtractionProcess(LogLevel.Info, _processId, string.Format("ProcessFolderDocument Loading xfolder: {0}", schedulerTask.XFolderPath));
                    objRootFolder = HAFileOperations.HA_LoadRootXFolder(schedulerTask.XFolderPath);
                }
                catch (Exception ex)
                {
                    throw new Exception("BeforeInternalLoadXFolder(sFilename:" + schedulerTask.XFolderPath + "): " + ex.Message, ex);
                }

                try
                {
                    // Looks up the document by its global index in the root folder. A bad index
                    // fails here, before any file is loaded.
                    objInfo = objRootFolder.GetDocInfoByGlobalIndex(schedulerTask.GlobalDocumentID);
                 }
                catch (Exception ex)
                {
                    throw new Exception("BeforeInternalLoadXDocument(GlobalDocumentID:" + schedulerTask.GlobalDocumentID + "): " + ex.Message, ex);
                }

                try
                {
                    _logger.LogExtractionProcess(LogLevel.Info, _processId, string.Format("ProcessFolderDocument Loading xDoc: {0}", objInfo.FileName));
                    objXDoc = HAFileOperations.HA_LoadXDocFromXDocInfo(objInfo);
                }
                catch (Exception ex)
                {
                    throw new Exception("BeforeInternalLoadXDocument(sFilename:" + objInfo.FileName + "): " + ex.Message, ex);
                }

                // The batch-initialize script event must have run for this root folder before the
                // document is processed. It is skipped when the same path was already initialized.
                CheckFireApplicationInitializeBatch(schedulerTask.XFolderPath, objRootFolder);
                    // Classify, extract and validate are each switched by the task. The folder is
                    // passed by ref.
                    InternalProcessDocument(objXDoc, schedulerTask.Classify, schedulerTask.Extraction, schedulerTask.Validate, bEmptyActivationCodes, ref objRootFolder);
                if (ProcessingFinished != null)
                {
                    ProcessingFinished(); // -TFS 104149: Dec 3
                }
                _lastOperationTime = DateTime.Now;
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(ServiceMutex);
                }
            }
            #region MARSHALL-parter
            // The folder, info and document objects are released after the lock is exited and only
            // when no exception was thrown, since an exception leaves the method before these
            // lines.
            ReleaseComObject(objXDoc);
            objXDoc = null;
            ReleaseComObject(objInfo);
            objInfo = null;
            ReleaseComObject(objRootFolder);
            objRootFolder = null;
            #endregion MARSHALL-parter
        }

        /// <summary>
        /// Raises the project's batch-close event on a freshly loaded root folder. It may validate
        /// or re-validate, then saves the batch and returns what changed along with the collected
        /// action items.
        /// </summary>
        public ModifiedInfo FireBatchClose(SchedulerTask schedulerTask, out List<ActionItem> actionItems)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(ServiceMutex, ref lockTaken);
                // Action items are cleared before the project load, so the list returned at the
                // end holds only what this close produced.
                _projectLoader.ResetActionItems();
                _projectLoader.LoadProject(_metrics, schedulerTask, schedulerTask.TrackActionItems);
                try
                {
                    _logger.LogExtractionProcess(LogLevel.Info, _processId, string.Format("BatchClose/Restructure process started for folder: {0}", schedulerTask.XFolderPath));
                    _logger.LogExtractionProcess(LogLevel.Info, _processId, string.Format("Loading root folder: {0}", schedulerTask.XFolderPath));
                    RootFolder = HAFileOperations.HA_LoadRootXFolder(schedulerTask.XFolderPath);
                }
                catch (Exception ex)
                {
                    throw new Exception("FireBatchClosed[InternalLoadXFolder](sFilename:" + schedulerTask.XFolderPath + "): " + ex.Message, ex);
                }
                // message holds the current step's prefix; later steps overwrite it so an
                // exception names where it happened.
                string message = "FireBatchClose[CheckFireBatchInitialize](sFilename:" + schedulerTask.XFolderPath + "): ";
                try
                {
                    this.CheckFireApplicationInitializeBatch(schedulerTask.XFolderPath, RootFolder);
                }
                catch (Exception ex)
                {
                    throw new Exception(message + ": " + ex.Message, ex);
                }
                XRootFolderInfo folderInfo = new XRootFolderInfo();
                try
                {
                    message = "FireBatchClose[RaiseEventBatchClose](sFilename:" + schedulerTask.XFolderPath + "): ";

                    // Starts at the enum's default value. A BatchModeState that matches none of
                    // the cases leaves it there.
                    CscBatchCloseMode batchCloseMode = default(CscBatchCloseMode);
                    // Converts the scheduler's close mode into the project's close-mode enum, one
                    // case per mode.
                    switch (schedulerTask.BatchModeState)
                    {
                        case eBatchCloseMode.BatchCloseFinal:
                            batchCloseMode = CscBatchCloseMode.CscBatchCloseFinal;
                            break;
                        case eBatchCloseMode.BatchCloseSuspend:
                            batchCloseMode = CscBatchCloseMode.CscBatchCloseSuspend;
                            break;
                        case eBatchCloseMode.BatchCloseError:
                            batchCloseMode = CscBatchCloseMode.CscBatchCloseError;
                            break;
                        case eBatchCloseMode.BatchCloseChild:
                            batchCloseMode = CscBatchCloseMode.CscBatchCloseChild;
                            break;
                        case eBatchCloseMode.BatchCloseParent:
                            batchCloseMode = CscBatchCloseMode.CscBatchCloseParent;
                            break;
                    }

                    // Full validation before the event runs only in the validate and re-extract
                    // modes.
                    if (batchCloseMode == CscBatchCloseMode.CscBatchCloseModeValidate || batchCloseMode == CscBatchCloseMode.CscBatchCloseModeReExtract)
                    {
                        modMain.ValidateBatch(_projectLoader.Project, RootFolder); // -TFS 104149: Dec 3
                    }
                    // Initialized before the script event runs; its ModifiedInfo is read after the
                    // event.
                    folderInfo.Initialize(RootFolder, true, true, true, true);

                    // Perform extraction and validation instruction adhering to the mode mandated by BatchCloseMode
                    if (batchCloseMode == CscBatchCloseMode.CscBatchCloseModeReExtract ||
                        batchCloseMode == CscBatchCloseMode.CscBatchCloseModeClosed ||
                        batchCloseMode == CscBatchCloseMode.CscBatchCloseModeValidate)
                    {
                        // Folder-level rules of the top folder level run in the re-extract, closed
                        // and validate modes.
                        _projectLoader.Project.get_FolderByLevel(0).ValidateRules(RootFolder);
                    }
                    // Raise event that batch has been closed even if there are no changes to the batch. Always touch the batch
                    _projectLoader.Project.RaiseEventBatchClose(RootFolder, batchCloseMode);
                    // Read right after the close event, so it covers changes made by the event
                    // handlers.
                    ModifiedInfo modifiedInfo = folderInfo.ModifiedInfo;
                    {
                        // The single & evaluates IsSomethingModified even when the project setting
                        // is false. Re-validation needs both to be true.
                        if (_projectLoader.Project.ValidateAfterBatchRestructuring & modifiedInfo.IsSomethingModified()) // 116140
                        {
                            // Access is opened up completely so that ValidateBatch can write to
                            // the whole folder.
                            RootFolder.SetFolderAccessPermission(CscXFolderAccessPermissions.CscXFolderAccessAllowAll);
                            modMain.ValidateBatch(_projectLoader.Project, RootFolder); // #171                                
                        }
                    }
                    // message is passed by ref, so SaveBatch can change the text used if a later
                    // error is wrapped.
                    modMain.SaveBatch(RootFolder, true, true, ref message);
                    actionItems = _projectLoader.ActionItems;
                    return modifiedInfo;
                }
                catch (Exception ex)
                {
                    // On failure the folder is dropped, so no later job works with a
                    // half-processed object. On success it stays in RootFolder.
                    RootFolder = null;
                    throw new Exception(message + ": " + ex.Message, ex);
                }
                finally
                {
                    // Runs on success and on failure, so the snapshot is released either way.
                    folderInfo.Clear();
                    folderInfo = null;
                }
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(ServiceMutex);
                }
            }
        }

        /// <summary>
        /// Same sequence as FireBatchClose but raises the batch-open event, with no mode mapping
        /// and no validation before the event.
        /// </summary>
        public ModifiedInfo FireBatchOpen(SchedulerTask schedulerTask, out List<ActionItem> actionItems)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(ServiceMutex, ref lockTaken);

                // Cleared before LoadProject, as in FireBatchClose.
                _projectLoader.ResetActionItems();

                _projectLoader.LoadProject(_metrics, schedulerTask, schedulerTask.TrackActionItems);

                try
                {
                    _logger.LogExtractionProcess(LogLevel.Info, _processId, string.Format("BatchOpen process started for folder: {0}", schedulerTask.XFolderPath));
                    _logger.LogExtractionProcess(LogLevel.Info, _processId, string.Format("Loading root folder: {0}", schedulerTask.XFolderPath));
                    RootFolder = HAFileOperations.HA_LoadRootXFolder(schedulerTask.XFolderPath);
                }

                catch (Exception ex)
                {
                    throw new Exception("FireBatchOpened[InternalLoadXFolder](sFilename:" + schedulerTask.XFolderPath + "): " + ex.Message, ex);
                }

                string message = "FireBatchOpen[CheckFireBatchInitialize](sFilename:" + schedulerTask.XFolderPath + "): ";
                try
                {
                    this.CheckFireApplicationInitializeBatch(schedulerTask.XFolderPath, RootFolder);
                }
                catch (Exception ex)
                {
                    // Unlike FireBatchClose, a failed initialize here also clears RootFolder.
                    RootFolder = null;
                    throw new Exception(message + ": " + ex.Message, ex);
                }

                // The folder does not know new indexes of documents and pages. Update it.
                XRootFolderInfo folderInfo = new XRootFolderInfo();
                try
                {
                    message = "FireBatchOpen[RaiseEventBatchOpen](sFilename:" + schedulerTask.XFolderPath + "): ";

                    // Snapshot taken before the open event, so ModifiedInfo reflects what the
                    // event changed.
                    folderInfo.Initialize(RootFolder, true, true, true, true);
                    _projectLoader.Project.RaiseEventBatchOpen(RootFolder);
                    ModifiedInfo modifiedInfo = folderInfo.ModifiedInfo;
                    {
                        // Re-validation happens only when the project setting is on and the
                        // snapshot reports a change. Both operands are always evaluated.
                        if (_projectLoader.Project.ValidateAfterBatchRestructuring & modifiedInfo.IsSomethingModified())
                        {
                            RootFolder.SetFolderAccessPermission(CscXFolderAccessPermissions.CscXFolderAccessAllowAll);
                            modMain.ValidateBatch(_projectLoader.Project, RootFolder);
                        }
                    }

                    // The batch is saved even when nothing was modified.
                    modMain.SaveBatch(RootFolder, true, true, ref message);
                    actionItems = _projectLoader.ActionItems;
                    return modifiedInfo;
                }
                catch (Exception ex)
                {
                    // A failure during the event, validation or save drops the folder before
                    // rethrowing.
                    RootFolder = null;
                    throw new Exception(message + ": " + ex.Message, ex);
                }
                finally
                {
                    folderInfo.Clear();
                    folderInfo = null;
                }

            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(ServiceMutex);
                }
            }
        }

        /// <summary>
        /// Runs the whole-folder job: auto foldering and extraction when the task asks for
        /// extraction, otherwise validation only. It returns what changed, plus action items.
        /// </summary>
        public ModifiedInfo ProcessFolder(SchedulerTask schedulerTask, out List<Galtarix.Mailroom.Shared.Action.ActionItem> actionItems)
        {
            ModifiedInfo modifiedInfo;
            bool lockTaken = false;
            try
            {
                Monitor.Enter(ServiceMutex, ref lockTaken);
                
                //bug 120635 even on Validate Batch the label action item is written
                bool trackActionItem = schedulerTask.Extraction && schedulerTask.TrackActionItems;
                // Action items are tracked only if the task both extracts and asks for tracking. A
                // validate-only task never tracks them.
                _projectLoader.LoadProject(_metrics, schedulerTask, trackActionItem);
                
                if (ProcessingStarted != null)
                {
                    ProcessingStarted();
                }

                // Reset after LoadProject here, the reverse of the order in FireBatchClose and
                // FireBatchOpen.
                _projectLoader.ResetActionItems();
                // Exceptions from this call skip ProcessingFinished and leave the method; the lock
                // is still released in finally.
                modifiedInfo = InternalProcessFolder(schedulerTask.XFolderPath, schedulerTask.Extraction);

                actionItems = _projectLoader.ActionItems;

                if (ProcessingFinished != null)
                {
                    ProcessingFinished();
                }

                _lastOperationTime = DateTime.Now;
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(ServiceMutex);
                }
            }
            // The forced collection runs only after a successful run, outside the lock.
            GC.Collect();
            GC.WaitForPendingFinalizers();
            return modifiedInfo;
        } // -TFS 104149: Dec 3 (# 2 invoke membership delegates)
        #endregion auto server
        #region process a folder

        /// <summary>
        /// Full process including foldering (to classify and to extract) if Extraction  ist true, separation at the end.
        /// </summary>
        private ModifiedInfo InternalProcessFolder(string folderFilename, bool bExtract)
        {
            // Before each step, message is set to a label naming that step and the folder path. A
            // failure then reads, for example,
            // "InternalProcessFolder[InternalExtractFolder](sFilename:x): inner text".
            string message = null;
            // Created before the try so the finally can clear it even when the load fails.
            XRootFolderInfo folderInfo = new XRootFolderInfo();
            ModifiedInfo modifiedInfo;

            try
            {
                message = "InternalProcessFolder[InternalLoadXFolder](sFilename:" + folderFilename + ")";

                _logger.LogExtractionProcess(LogLevel.Info, _processId, string.Format("Loading root folder: {0}", folderFilename));
                // The root folder is kept in RootFolder for the whole run and set back to null on
                // every exit path.
                RootFolder = HAFileOperations.HA_LoadRootXFolder(folderFilename);

                message = "InternalProcessFolder[CheckFireBatchInitialize](sFilename:" + folderFilename + ")";
                this.CheckFireApplicationInitializeBatch(folderFilename, RootFolder);

                message = "InternalProcessFolder[PerformAutoFoldering](sFilename:" + folderFilename + ")";

                // Snapshot taken after batch initialization but before foldering or extraction, so
                // ModifiedInfo shows only what this job changed.
                folderInfo.Initialize(this.RootFolder, true, true, true, true);

                if (bExtract)
                {
                    // Foldering runs before extraction, so extraction walks the restructured
                    // folder tree.
                    this._projectLoader.Project.PerformAutoFoldering(this.RootFolder);

                    message = "InternalProcessFolder[InternalExtractFolder](sFilename:" + folderFilename + ")";
                    // Extraction works on all folders, from the deepest up to the root.
                    modMain.ExtractAllFoldersBottomUp(this._projectLoader.Project, this.RootFolder);

                    modifiedInfo = folderInfo.ModifiedInfo;
                    {
                        // Re-validation after extraction depends on the project setting and on a
                        // reported change. Both operands of & are evaluated.
                        if (this._projectLoader.Project.ValidateAfterBatchRestructuring & modifiedInfo.IsSomethingModified()) // 116140
                        {
                            modMain.ValidateBatch(this._projectLoader.Project, this.RootFolder); // #171
                        }
                    }
                }
                else // #171 validation should take place anyway
                {
                    // With extraction off, ValidateBatch runs every time, and the snapshot is read
                    // after it.
                    modMain.ValidateBatch(this._projectLoader.Project, this.RootFolder); // #171
                    modifiedInfo = folderInfo.ModifiedInfo;
                }
                this._logger.LogExtractionProcess(LogLevel.Debug, this._processId, "Saving xfolder and xdocs...");
                // Saved on both branches before the method returns.
                modMain.SaveBatch(this.RootFolder, true, true, ref message);
            }
            catch (Exception ex)
            {
                this.RootFolder = null;
                throw new Exception(message + ": " + ex.Message, ex);
            }
            finally //XRootFolderInfo
            {
                folderInfo.Clear();
            }
            // Cleared on success as well, so no folder object stays referenced between jobs.
            this.RootFolder = null;
            return modifiedInfo;
        }

        #endregion
        #region Methods on document level

        /// <summary>
        /// Feeds every document of a training folder to an OnlineLearningManager and writes counts
        /// and limits to the console.
        /// </summary>
        public void OnlineLearning(SchedulerTask schedulerTask)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(ServiceMutex, ref lockTaken);
                // Loaded without action-item tracking.
                _projectLoader.LoadProject(_metrics, schedulerTask, false);
                if (OnlineLearningStarted != null)
                    OnlineLearningStarted();
                // The signal object is handed to the manager's constructor.
                var signal = new FileFunctions.clsSignal();
                CscXFolder loadedTrainingFolder;
                try
                {

                    loadedTrainingFolder = HAFileOperations.HA_LoadRootXFolder(schedulerTask.XFolderPath);
                }

                catch (Exception ex)
                {
                    throw new Exception("LoadTrainingFolder(sFilename:" + schedulerTask.XFolderPath + "): " + ex.Message, ex);
                }

                using (var onlineLearningManager = new OnlineLearningManager(signal))
                {
                    // Sets the manager's private field _addDocsToNewSamplesDocSet to false by
                    // reflection. If the field cannot be found, the method throws instead of going
                    // on.
                    var _fieldInfo = onlineLearningManager.GetType().GetField("_addDocsToNewSamplesDocSet",
                        BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic);
                    if (_fieldInfo == null)
                        throw new Exception(String.Format("Internal program error. The type {0} must have the field: {1}.", onlineLearningManager.GetType().Name, "_addDocsToNewSamplesDocSet"));

                    _fieldInfo.SetValue(onlineLearningManager, false);

                    // Opens a learning batch against the loaded project with the two fixed string
                    // arguments shown.
                    onlineLearningManager.InitBatch(_projectLoader.Project, "OLX", "OL");
                    int okCnt = 0;
                    int ignoredCnt = 0;
                    Console.Out.WriteLine("OLL processing {0} documents...", loadedTrainingFolder.DocInfos.Count);

                    // Each document info is handed over in index order. Only Ok and Ignore results
                    // are counted; any other result is left out of both totals.
                    for (int i = 0; i < loadedTrainingFolder.DocInfos.Count; i++)
                    {
                        var result = onlineLearningManager.ProcessDoc(loadedTrainingFolder.DocInfos.get_ItemByIndex(i));
                        switch (result)
                        {
                            case ProcessResult.Ok:
                                okCnt++;
                                break;
                            case ProcessResult.Ignore:
                                ignoredCnt++;
                                break;
                        }
                    }
                    // Closing the batch returns the totals printed below.
                    OnlineLearningProcessingResult olrp = onlineLearningManager.DeinitBatch();

                    Console.Out.WriteLine("OLL result: {0} Ok; {1} Ignored;", okCnt, ignoredCnt);
                    Console.Out.WriteLine("OLL classification:  {0}; generic: {1}; specific: {2}; skipped: {3};", 
                        olrp.ClassificationCount, olrp.GenericCount, olrp.SpecificExtractionCount, olrp.DocsNotNeeded);
                    Console.Out.WriteLine("OLL Limit reached classification: {0}; specific: {1}; line item matching locator: {2}",
                        olrp.ClassificationDocCountReached, olrp.ExtrationDocCountReached, olrp.LineItemMatchingLocatorDocCountReached);
                }
                // Raised only if the whole run finished without an exception.
                if (OnlineLearningFinished != null)
                    OnlineLearningFinished();
                _lastOperationTime = DateTime.Now;
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(ServiceMutex);
                }
            }
        }

        #endregion

        /// <summary>
        /// Builds a PDF for one document of a root folder. The output path comes from
        /// schedulerTask.Data.
        /// </summary>
        public void GeneratePdf(SchedulerTask schedulerTask)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(ServiceMutex, ref lockTaken);
                // Loaded without action-item tracking.
                _projectLoader.LoadProject(_metrics, schedulerTask, false);

                CscXFolder oRootFolder;
                try
                {
                    _logger.LogExtractionProcess(LogLevel.Info, _processId, string.Format("GeneratePdf Loading root folder: {0}", schedulerTask.XFolderPath));
                    oRootFolder = HAFileOperations.HA_LoadRootXFolder(schedulerTask.XFolderPath);
                }
                catch (Exception ex)
                {
                    throw new Exception(string.Format("Generate PDF. Load root folder ({0}) failed: {1}.", schedulerTask.XFolderPath, ex.Message), ex);
                }

                CscXDocInfo oInfo;
                try
                {
                    oInfo = oRootFolder.GetDocInfoByGlobalIndex(schedulerTask.GlobalDocumentID);
                }
                catch (Exception ex)
                {
                    throw new Exception(string.Format("Generate PDF. Get doc info (index={0}) failed: {1}.", schedulerTask.GlobalDocumentID, ex.Message), ex);
                }

                CscXDocument oXDoc;
                try
                {
                    _logger.LogExtractionProcess(LogLevel.Info, _processId, string.Format("GeneratePdf Loading xDoc: {0}", oInfo.FileName));
                    oXDoc = HAFileOperations.HA_LoadXDocFromXDocInfo(oInfo);
                }
                catch (Exception ex)
                {
                    throw new Exception(string.Format("Generate PDF. Load xDoc ({0}) failed: {1}.", oInfo.FileName, ex.Message), ex);
                }

                // Batch initialization runs after all three loads succeed and before the PDF is
                // built.
                CheckFireApplicationInitializeBatch(schedulerTask.XFolderPath, oRootFolder);
                // PDF errors are logged inside InternalGeneratePdf, so only load or initialize
                // failures make this job throw.
                InternalGeneratePdf(oXDoc, schedulerTask.Data);
                _lastOperationTime = DateTime.Now;
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(ServiceMutex);
                }
            }
        }

        /// <summary>
        /// Separate pages.
        /// </summary>
        /// <param name="schedulerTask"></param>
        public void SeparateDocument(SchedulerTask schedulerTask)
        {
            // Loads one document and runs the project's page separation on it, with the started
            // and finished events around the work.
            CscXFolder oRootFolder;
            CscXDocInfo oInfo;
            CscXDocument oXDoc;
            bool lockTaken = false;

            try
            {
                Monitor.Enter(ServiceMutex, ref lockTaken);

                // The project is loaded before SeparatingStarted is raised, so a failed load
                // raises neither event.
                _projectLoader.LoadProject(_metrics, schedulerTask, schedulerTask.TrackActionItems);

                if (SeparatingStarted != null)
                {
                    SeparatingStarted(); // -TFS 104149: Dec 3
                }

                try
                {
                    _logger.LogExtractionProcess(LogLevel.Info, _processId, string.Format("SeparateDocument Loading xfolder: {0}", schedulerTask.XFolderPath));
                    oRootFolder = HAFileOperations.HA_LoadRootXFolder(schedulerTask.XFolderPath);
                }
                catch (Exception ex)
                {
                    throw new Exception("BeforeInternalLoadXFolder(sFilename:" + schedulerTask.XFolderPath + "): " + ex.Message, ex);
                }
                try
                {
                    oInfo = oRootFolder.GetDocInfoByGlobalIndex(schedulerTask.GlobalDocumentID);
                }
                catch (Exception ex)
                {
                    throw new Exception("BeforeInternalLoadXDocument(GlobalDocumentID:" + schedulerTask.GlobalDocumentID + "): " + ex.Message, ex);
                }

                try
                {
                    _logger.LogExtractionProcess(LogLevel.Info, _processId, string.Format("SeparateDocument Loading xdoc: {0}", oInfo.FileName));
                    oXDoc = HAFileOperations.HA_LoadXDocFromXDocInfo(oInfo);
                }
                catch (Exception ex)
                {
                    throw new Exception("BeforeInternalLoadXDocument(sFilename:" + oInfo.FileName + "): " + ex.Message, ex);
                }

                //loading root folder required, because project clears OCR-th, OCr-te in static temporary structure
                CheckFireApplicationInitializeBatch(schedulerTask.XFolderPath, oRootFolder);
                // The initialize call above must run first so the project's batch state is set up
                // for this folder.
                InternalSeparateDocument(oXDoc, oRootFolder);

                if (SeparatingFinished != null)
                {
                    SeparatingFinished(); // -TFS 104149: Dec 3
                }

                _lastOperationTime = DateTime.Now;
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(ServiceMutex);
                }
            }

            // Forced collection after the lock is released, as in ProcessFolder.
            GC.Collect();
            GC.WaitForPendingFinalizers();
        }

        /// <summary>
        /// Not locked. The value is stored for recognizers created later and also applied at once
        /// to the current recognizer if there is one.
        /// </summary>
        public void SetMaximumRecognitionProcesses(int numberOfOcRs)
        {
            _maxRecognitionProcesses = numberOfOcRs;
            if (PageRecognizing != null)
            {
                PageRecognizing.MaxRecognitionProcesses = _maxRecognitionProcesses;
            }
        }

        #endregion

        #region private methods

        /// <summary>
        /// Raises the project's ApplicationInitializeBatch event once per root folder path. A
        /// second call with the same path right after returns at once; a call with a different path
        /// raises it again.
        /// </summary>
        private void CheckFireApplicationInitializeBatch(string nextRootFolderFilename, CscXFolder oRootFolder)
        {
            #region same root folder
            // The correspondig event was fired from the outside world
            // once for the same root folder, don't do it again
            if (_batchInitialized && _currentRootFolderFilename == nextRootFolderFilename)
            {
                return;
            }
            #endregion

            // Starts at 0, so if reading the permissions throws, the finally block writes 0 back.
            UInt32 ulFolderAccessPermissions = 0;
            try
            {
                // Single-document mode is switched on before the permissions are read and opened.
                // The finally block reverses both in the opposite order.
                oRootFolder.SetSingleDocumentMode(true);

                // Store current document to root folder communication state and disable any access.
                // This way no changes outside the rule could be done to root folder
                ulFolderAccessPermissions = oRootFolder.GetFolderAccessPermissions();
                oRootFolder.SetFolderAccessPermission(CscXFolderAccessPermissions.CscXFolderAccessAllowAll);

                // Raise event once to initialize project state and variables
                _projectLoader.Project.RaiseEventApplicationInitializeBatch(oRootFolder);
            }
            finally
            {
                // Runs even if the event threw. The folder gets its earlier permissions back and
                // leaves single-document mode.
                oRootFolder.SetFolderAccessPermissions(ulFolderAccessPermissions);
                oRootFolder.SetSingleDocumentMode(false);
                // The path and flag are recorded even after a failure, so the same path is not
                // initialized a second time.
                _currentRootFolderFilename = nextRootFolderFilename;
                _batchInitialized = true;
            }
        }

        /// <summary>
        /// Writes a PDF made from the document to pdfPath. Failures are traced and logged, not
        /// thrown. A null document does nothing.
        /// </summary>
        private void InternalGeneratePdf(CscXDocument oXDoc, string pdfPath)
        {
            Debug.WriteLine("Generate pdf document...");
            if (oXDoc == null)
                return;
            // With a non-empty metrics list, the time spent is measured and stored in
            // DocumentMetrics.
            if (_metrics != null && _metrics.Count != 0)
            {
                Galtarix.Server.Scheduler.Interface.DocumentMetrics documentMetrics = _metrics.GetMetrics<Galtarix.Server.Scheduler.Interface.DocumentMetrics>();
                Stopwatch stopwatch = Stopwatch.StartNew();
                try
                {
                    _projectLoader.Project.XDocRadanHelper.CreatePdfXDocForDemostration(oXDoc).SaveDebugStreamToFile(pdfPath);
                }
                catch (Exception ex)
                {
                    Trace.TraceWarning("PdfGenerator error: {0}", (object)ex.ToString());
                    this._logger.LogExtractionProcess(Galtarix.Server.Scheduler.Interface.LogLevel.Error, this._processId, "PdfGenerator error: {0}" + ex.Message);
                }
                // Set after the try/catch, so a failed attempt still records the time it took.
                documentMetrics.TimeInPdfGeneration = stopwatch.Elapsed;
            }
            else
            {
                try
                {
                    this._projectLoader.Project.XDocRadanHelper.CreatePdfXDocForDemostration(oXDoc).SaveDebugStreamToFile(pdfPath);
                }
                catch (Exception ex)
                {
                    Trace.TraceWarning("PdfGenerator error: {0}", (object)ex.ToString());
                    this._logger.LogExtractionProcess(Galtarix.Server.Scheduler.Interface.LogLevel.Error, this._processId, "PdfGenerator error: {0}" + ex.Message);
                }
            }
        }

        /// <summary>
        /// Per-document core. Under a toolkit licence check it may classify, OCR and extract, and
        /// validate the document. It times each stage in the document's own counters and always
        /// saves the document and restores the folder's state afterwards.
        /// </summary>
        private void InternalProcessDocument(CscXDocument oXDoc, bool bClassify, bool bExtract, bool bValidate, bool bEmptyActivationCodes, ref CscXFolder oRootFolder)
        {
            string message = null;
            bool pagesToOcr = false;
            uint savedAccessPermissions = 0;
            // Error flags and start metrics are reset for this document before any step can fail.
            this._isFrError = false;
            this._sOcrError = string.Empty;
            this.StartMetrics(oXDoc);
            try
            {
                // Licensing is created and validated against the project once per loader. Every
                // document then needs its own StartDocumentProcessing call.
                if (bEmptyActivationCodes) // Added: Dec 2
                {
                    if (_projectLoader.ToolkitLicensing == null)
                    {
                        // Uses the injected provider when one was set through
                        // UnitTestLicenseProvider.
                        _projectLoader.ToolkitLicensing = _unitTestLicenseProvider == null ? new ToolkitLicensing() : new ToolkitLicensing(_unitTestLicenseProvider);
                        if (!_projectLoader.ToolkitLicensing.Validate(_projectLoader.Project))
                        {
                            throw new Exception(_projectLoader.ToolkitLicensing.ErrorMessage);
                        }
                    }
                    if (!_projectLoader.ToolkitLicensing.StartDocumentProcessing(oXDoc))
                    {
                        throw new Exception(_projectLoader.ToolkitLicensing.ErrorMessage);
                    }
                }

                // The folder permissions are read before the try body changes them, because the
                // finally block puts back savedAccessPermissions. If an exception is thrown before this line,
                // savedAccessPermissions is still 0 and 0 is what gets restored.
                savedAccessPermissions = oRootFolder.GetFolderAccessPermissions();
                // Single-document mode and full access stay on for every step below. The finally
                // block resets both.
                oRootFolder.SetSingleDocumentMode(true);
                oRootFolder.SetFolderAccessPermission(CscXFolderAccessPermissions.CscXFolderAccessAllowAll);
                // One stopwatch times all stages. Each stage subtracts the OCR time added while it
                // ran, so OCR is not counted twice.
                Stopwatch stopwatch = Stopwatch.StartNew();
                if (bClassify)
                {
                    message = "BeforeClassifyXDoc";
                    int localTimeOcr = oXDoc.TimeOCR;
                    _projectLoader.Project.ClassifyXDoc(oXDoc);
                    // Example: 500 ms elapsed while TimeOCR rose from 200 to 350 adds 500 - 150 =
                    // 350 ms of classification time.
                    oXDoc.TimeClassification += (int)stopwatch.ElapsedMilliseconds - (oXDoc.TimeOCR - localTimeOcr);
                }

                // Nothing more happens when neither extraction nor validation is asked for, or
                // when classification left no extraction class.
                if ((!(bExtract | bValidate)) || string.IsNullOrEmpty(oXDoc.ExtractionClass))
                {
                }
                else
                {
                    message = "BeforeGettingExtractionClass";
                    // An unknown class name throws at once, before any OCR.
                    CscClass oClass = _projectLoader.Project.get_ClassByName(oXDoc.ExtractionClass);
                    if (oClass == null)
                    {
                        throw new Exception(String.Format("Unknown extraction class: {0}.", oXDoc.ExtractionClass));
                    }

                    if (bExtract)
                    {
                        message = "BeforeMarkPagesForOCR";
                        // After this call, pages whose LongTag equals 1 are treated as pages that
                        // need OCR.
                        oClass.MarkPagesForOCR(oXDoc);
                        int ocrProfileId = oClass.PageRecogProfileId;
                        message = "BeforePerformingOCR";
                        //if we don't have any OCR data in the document already
                        if (oXDoc.Representations.Count == 0)
                        {
                            for (int i = 0; i <= (oXDoc.CDoc.Pages.Count - 1); i++)
                            {
                                if (oXDoc.CDoc.Pages.get_ItemByIndex(i).LongTag == 1)
                                {
                                    oXDoc.CDoc.Pages.get_ItemByIndex(i).ExecuteOCR = true;
                                    pagesToOcr = true;
                                }
                            }
                        }
                        else //we may have some OCR data in the document, check for pages with no words in the words collection
                        {
                            for (int i = 0; i <= (oXDoc.Pages.Count - 1); i++)
                            {
                                // Only tagged pages that still have no words are flagged. The
                                // single & evaluates both conditions.
                                if (oXDoc.Pages.get_ItemByIndex(i).Words.Count == 0 & oXDoc.CDoc.Pages.get_ItemByIndex(i).LongTag == 1)
                                {
                                    oXDoc.CDoc.Pages.get_ItemByIndex(i).ExecuteOCR = true;
                                    pagesToOcr = true;
                                }
                            }
                        }

                        if (pagesToOcr)
                        {
                            // A page index of -1 makes PerformOcr recognize every page flagged
                            // with ExecuteOCR and then clear those flags.
                            PerformOcr(oXDoc, -1, ocrProfileId); //perform OCR on all unprocessed pages
                        }

                        message = "BeforeExtraction";
                        string TODO = null;
                        // OCR counter captured just before Extract, so OCR triggered during
                        // extraction is subtracted from the extraction time.
                        int localTimeOCR = oXDoc.TimeOCR;
                        try
                        {
                            TODO = "BeforeExtract";
                            oClass.Extract(oXDoc);
                            // Extraction can change the document's class. In that case the class
                            // object is fetched again by the new name for validation.
                            if (oClass.Name != oXDoc.ExtractionClass)
                            {
                                //The Native Editor, Collection, Capture Rules, and Capture Methods still reference the original oClass instance
                                //it is important that we do not rely on the initial oClass from be the same instance as is inside the document in the future.
                                oClass = _projectLoader.Project.get_ClassByName(oXDoc.ExtractionClass);
                            }
                            // Measured from the stopwatch start. Example: 2000 ms elapsed with 300
                            // ms of OCR during Extract gives 1700.
                            oXDoc.TimeExtraction = (int)stopwatch.ElapsedMilliseconds - (oXDoc.TimeOCR - localTimeOCR);
                        }
                        catch (Exception ex)
                        {
                            oXDoc.TimeExtraction = (int)stopwatch.ElapsedMilliseconds - (oXDoc.TimeOCR - localTimeOCR);
                            //bug 93896 separation contradicts with DocumentContentsValidation
                            //move to the prior location
                            HAFileOperations.HA_SaveXDocument(oXDoc);
                            oXDoc.CDoc.UnloadImages();
                            throw new Exception(TODO + ": " + ex.Message, ex);
                        }
                    }

                    //document validations
                    if (bValidate)
                    {
                        string TODO2 = null;
                        try
                        {
                            //CHANGE IN STANDARD AT Dec 2010
                            TODO2 = "BeforeValidateAll";
                            // Runs all validation rules of the class on the document.
                            oClass.ValidateAll(oXDoc);

                            //CHANGE IN STANDARD At Apr 2011
                            TODO2 = "BeforeSaveOriginals";
                            //store the original extraction results in ORIGINAL fields
                            for (int i = 0; i <= (oXDoc.Fields.Count - 1); i++)
                            {
                                CscXDocField oField = oXDoc.Fields.get_ItemByIndex(i);
                                oField.OriginalText = oField.Text;                      //The extracted field text
                                oField.OriginalValid = oField.Valid;                    //Whether or not the field is valid as set by the validations (if performed)
                                oField.OriginalVerified = oField.Verified;              //Whether or not the field is verified
                                oField.OriginalPageIndex = oField.PageIndex;            //The page where the field resides
                                oField.OriginalLeft = oField.Left;                      //Left boundary of field's box
                                oField.OriginalTop = oField.Top;                        //Upper boundary of field's box
                                oField.OriginalWidth = oField.Width;                    //Width of field's box
                                oField.OriginalHeight = oField.Height;                  //Height of field's box
                            }
                        }
                        catch (Exception ex)
                        {
                            //bug 93896 separation contradicts with DocumentContentsValidation
                            //move to the prior location
                            HAFileOperations.HA_SaveXDocument(oXDoc);
                            oXDoc.CDoc.UnloadImages();
                            throw new Exception(TODO2 + ": " + ex.Message, ex);
                        }
                    }
                }

                // Licensing is ended only when everything above succeeded.
                if (bEmptyActivationCodes)
                {
                    _projectLoader.ToolkitLicensing.EndDocumentProcessing(oXDoc);
                }
            }
            catch (Exception ex)
            {
                // After an OCR failure, the stored OCR message replaces the step message as the
                // outer error text.
                if (_isFrError)
                {
                    throw new Exception(_sOcrError, ex);
                }
                throw new Exception(message + ": " + ex.Message, ex);
            }
            finally
            {
                // Runs on every path. The folder's permissions are restored from
                // savedAccessPermissions and single-document mode is turned off.
                oRootFolder.SetFolderAccessPermissions(savedAccessPermissions);
                oRootFolder.SetSingleDocumentMode(false);

                if (oXDoc != null)
                {
                    // The document is saved and its images unloaded even when processing failed.
                    HAFileOperations.HA_SaveXDocument(oXDoc);
                    oXDoc.CDoc.UnloadImages();
                }
            }

            // End metrics are recorded only when no exception escaped.
            this.EndMetrics(oXDoc);
        }

        /// <summary>
        /// Runs the project's page separation on one document, with the folder opened up the same
        /// way as in InternalProcessDocument.
        /// </summary>
        private void InternalSeparateDocument(CscXDocument oXDoc, CscXFolder oRootFolder)
        {
            StartMetrics(oXDoc);

            // Read before the try here, so a failure in reading it is not wrapped as a
            // SeparatePages error.
            uint savedAccessPermissions = oRootFolder.GetFolderAccessPermissions();
            try
            {
                oRootFolder.SetSingleDocumentMode(true);
                oRootFolder.SetFolderAccessPermission(CscXFolderAccessPermissions.CscXFolderAccessAllowAll);
                Stopwatch stopwatch = Stopwatch.StartNew();
                int localTimeOcr = oXDoc.TimeOCR;
                _projectLoader.Project.SeparatePages(oXDoc);
                // Separation time is the elapsed time minus the OCR time added during
                // SeparatePages.
                oXDoc.TimeClassSeparation = (int)stopwatch.ElapsedMilliseconds - (oXDoc.TimeOCR - localTimeOcr);
            }
            catch (Exception ex)
            {
                throw new Exception("SeparatePages failed, " + ex.Message, ex);
            }
            finally
            {
                oRootFolder.SetFolderAccessPermissions(savedAccessPermissions);
                oRootFolder.SetSingleDocumentMode(false);
            }

            // Saving and unloading happen only after a successful separation; a failure leaves the
            // method before this line.
            HAFileOperations.HA_SaveXDocument(oXDoc);
            oXDoc.CDoc.UnloadImages();

            EndMetrics(oXDoc);
        }

        /// <summary>
        /// Deinitializes the recognizer if there is one, then clears the property through its
        /// setter.
        /// </summary>
        private void InternalUnloadRecognizer()
        {
            if (PageRecognizing != null)
            {
                PageRecognizing.Deinit();
            }
            PageRecognizing = null;
        }

        /// <summary>
        /// Runs recognition on one page or on all flagged pages. It adds the time to TimeOCR,
        /// clears the ExecuteOCR flags it handled and reports the page count through
        /// ProcessedPages.
        /// </summary>
        private void PerformOcr(CscXDocument xDoc, int pageNr, int profileId)
        {
            string message = null;
            try
            {
                message = "BeforeLoadingRecognizer";
                if (PageRecognizing == null)
                {
                    // The recognizer is created on first use with the current process limit.
                    InternalLoadRecognizer();
                }

                message = "BeforeGettingRecogProfiles";
                // -1 means the project's default page recognition profile.
                if (profileId == -1)
                {
                    profileId = _projectLoader.Project.RecogProfiles.DefaultProfileIdPr;
                }
                IMpsRecogProfile oProfile = (IMpsRecogProfile)_projectLoader.Project.RecogProfiles.get_ItemByID(profileId);

                message = "BeforeRecognizing";
                Stopwatch stopwatch = Stopwatch.StartNew();
                // The rotation callback works on _xDoc, so it must point at this document before
                // Recognize runs.
                _xDoc = xDoc;
                PageRecognizing.Recognize((Galtarix.Cascade.XDoc.ICscXDocument)xDoc, (IMpsPageRecogProfile)oProfile, pageNr);
                // Added with +=, so OCR time builds up across calls on the same document.
                xDoc.TimeOCR += (int)stopwatch.ElapsedMilliseconds;

                message = "BeforeUnloadingImages";
                int processedPageCount = 0;
                // Example: with three pages where pages 0 and 2 are flagged, both flags are
                // cleared and the count is 2.
                if (pageNr == -1)
                {
                    for (int i = 0; i <= (xDoc.CDoc.Pages.Count - 1); i++)
                    {
                        if (xDoc.CDoc.Pages.get_ItemByIndex(i).ExecuteOCR)
                        {
                            xDoc.CDoc.Pages.get_ItemByIndex(i).ExecuteOCR = false;
                            processedPageCount++;
                        }
                    }
                }
                else
                {
                    // For a single page, the image is unloaded here and the count is always 1.
                    xDoc.CDoc.Pages.get_ItemByIndex(pageNr).UnloadImage();
                    xDoc.CDoc.Pages.get_ItemByIndex(pageNr).ExecuteOCR = false;
                    processedPageCount = 1;
                }
                if (ProcessedPages != null)
                {
                    ProcessedPages(processedPageCount);
                }
            }
            catch (Exception ex)
            {
                // The failure is recorded in the fields before rethrowing, so
                // InternalProcessDocument and IsFrError can see it even after the exception is
                // wrapped again.
                _isFrError = true;
                _sOcrError = message + ": " + ex.Message;
                throw new Exception(message + ", " + ex.Message, ex);
            }
        }

        #region Metrics

        /// <summary>
        /// Copies the document's current stage counters into the Times start values. The PDF start
        /// value is always 0.
        /// </summary>
        private void StartMetrics(CscXDocument xdoc)
        {
            if (xdoc == null || _metrics == null)
                return;
            Galtarix.Server.Scheduler.Interface.Times times = _metrics.GetMetrics<Galtarix.Server.Scheduler.Interface.Times>();
            times.StartInExtraction = xdoc.TimeExtraction;
            times.StartInOcr = xdoc.TimeOCR;
            times.StartInClassification = xdoc.TimeClassification;
            times.StartInSeparation = xdoc.TimeClassSeparation;
            times.StartInPdfGeneration = 0;
        }

        /// <summary>
        /// Turns the document's millisecond counters into TimeSpans; for example, TimeOCR 1500
        /// becomes 1.5 seconds. It also records the end counters. The PDF time defaults to zero
        /// when no value is passed.
        /// </summary>
        private void EndMetrics(CscXDocument xdoc, TimeSpan timeInPdfGeneration = new TimeSpan())
        {
            if (xdoc == null || _metrics == null)
                return;
            Galtarix.Server.Scheduler.Interface.DocumentMetrics documentMetrics = _metrics.GetMetrics<Galtarix.Server.Scheduler.Interface.DocumentMetrics>();
            documentMetrics.TimeInExtraction = new TimeSpan(0, 0, 0, 0, xdoc.TimeExtraction);
            documentMetrics.TimeInOcr = new TimeSpan(0, 0, 0, 0, xdoc.TimeOCR);
            documentMetrics.TimeInClassification = new TimeSpan(0, 0, 0, 0, xdoc.TimeClassification);
            documentMetrics.TimeInSeparation = new TimeSpan(0, 0, 0, 0, xdoc.TimeClassSeparation);
            documentMetrics.TimeInPdfGeneration = timeInPdfGeneration;
            Galtarix.Server.Scheduler.Interface.Times times = _metrics.GetMetrics<Galtarix.Server.Scheduler.Interface.Times>();
            times.EndInExtraction = xdoc.TimeExtraction;
            times.EndInOcr = xdoc.TimeOCR;
            times.EndInClassification = xdoc.TimeClassification;
            times.EndInSeparation = xdoc.TimeClassSeparation;
            times.EndInPdfGeneration = (int)timeInPdfGeneration.TotalMilliseconds;
        }
        #endregion

        /// <summary>
        /// Each code is split on "|". Only codes with at least four parts activate a license;
        /// shorter ones are skipped without an error.
        /// </summary>
        private static void InitGaltarixObjects(string imageCode, string xDocCode, string projectCode, string recognizerCode)
        {
            #region XDOC Licensing
            var _xDocLicensing = new CscXDocLicensingClass();
            string[] parameters = xDocCode.Split(Convert.ToChar("|"));
            int Lic;
            if (parameters.Length >= 4)
            {
                // Lic keeps the value that TryParse assigns, so a fourth part that is not a number
                // activates with 0.
                Int32.TryParse(parameters[3], out Lic);
                _xDocLicensing.ActivateLicense(parameters[0], parameters[1], parameters[2], Lic);
            }
            #endregion

            #region Image Licensing
            var _cscImgLicensing = new CscImageLicensingClass();
            parameters = imageCode.Split(Convert.ToChar("|"));
            if (parameters.Length >= 4)
            {
                Int32.TryParse(parameters[3], out Lic);
                _cscImgLicensing.ActivateLicense(parameters[0], parameters[1], parameters[2], Lic);
            }
            #endregion

            #region Project Licensing
            var _cscProjectLicensing = new CscProjectLicensingClass();
            parameters = projectCode.Split(Convert.ToChar("|"));
            if (parameters.Length >= 4)
            {
                Int32.TryParse(parameters[3], out Lic);
                _cscProjectLicensing.ActivateLicense(parameters[0], parameters[1], parameters[2], Lic);
            }
            #endregion

            #region OCRFR Licensing
            var _mpsOCRFRLicensing = new MpsOCRFRLicensingClass();
            var _mpsPageRecognizing = new MpsPageRecognizingClass();
            var _mpsZoneRecognizing = new MpsZoneRecognizingClass();
            // The recognizer code activates three objects: OCR licensing, page recognition and
            // zone recognition.
            parameters = recognizerCode.Split(Convert.ToChar("|"));
            if (parameters.Length >= 4)
            {
                Int32.TryParse(parameters[3], out Lic);
                _mpsOCRFRLicensing.ActivateLicense(parameters[0], parameters[1], parameters[2], Lic);
                _mpsPageRecognizing.ActivateLicense(parameters[0], parameters[1], parameters[2], Lic);
                _mpsZoneRecognizing.ActivateLicense(parameters[0], parameters[1], parameters[2], Lic);
            }
            #endregion

        }

        /// <summary>
        /// Creates the page recognizer, applies the stored process limit, then assigns it through
        /// the PageRecognizing setter.
        /// </summary>
        private void InternalLoadRecognizer()
        {
            MpsPageRecognizing pageRecognizing = new MpsPageRecognizingClass();
            pageRecognizing.MaxRecognitionProcesses = _maxRecognitionProcesses;
            PageRecognizing = pageRecognizing;
        }

        /// <summary>
        /// Profile lookup by id. It returns null when there is no project, no profile collection or
        /// no profile with that id.
        /// </summary>
        private void pageRecognizing_OnGetRecogProfileByID(int id, ref IMpsRecogProfile ppProfile)
        {
            ppProfile = null;
            if (_projectLoader.Project == null || _projectLoader.Project.RecogProfiles == null)
            {
                return;
            }
            if ((bool)_projectLoader.Project.RecogProfiles.ItemExistsById(id) == false)
            {
                return;
            }
            ppProfile = (IMpsRecogProfile)_projectLoader.Project.RecogProfiles.get_ItemByID(id);
        }

        /// <summary>
        /// Turns the recognizer's rotation report into a page rotation and lets the project's
        /// rotate event cancel or accept it. It reads the page from _xDoc.
        /// </summary>
        private void pageRecognizing_OnRotate(int index, MpsRotationType rotation, ref bool bRotated, ref bool bCancel)
        {
            if (rotation == MpsRotationType.MpsRTNoRotation)
            {
                return;
            }

            bool bDocPageRotated;
            CscXDocRotationTypeEnum recognizedXDocRotation = CscXDocRotationTypeEnum.CscXDocRotationDegrees0;
            CscXDocRotationTypeEnum requestedXDocRotation = CscXDocRotationTypeEnum.CscXDocRotationDegrees0;
            CscXDocRotationTypeEnum curXDocRotation = _xDoc.CDoc.Pages.get_ItemByIndex(index).Rotation;
            bool bRotate = false;

            // Clockwise rotates the page by 270 and undoes it with 90. Counterclockwise is the
            // reverse. Upside down uses 180 both ways, so each pair adds up to 360 degrees.
            switch (rotation)
            {
                case MpsRotationType.MpsRTClockwise:
                    bRotate = true;
                    recognizedXDocRotation = CscXDocRotationTypeEnum.CscXDocRotationDegrees270;
                    requestedXDocRotation = CscXDocRotationTypeEnum.CscXDocRotationDegrees90;
                    break;
                case MpsRotationType.MpsRTCounterclockwise:
                    bRotate = true;
                    recognizedXDocRotation = CscXDocRotationTypeEnum.CscXDocRotationDegrees90;
                    requestedXDocRotation = CscXDocRotationTypeEnum.CscXDocRotationDegrees270;
                    break;
                case MpsRotationType.MpsRTUpsidedown:
                    bRotate = true;
                    recognizedXDocRotation = CscXDocRotationTypeEnum.CscXDocRotationDegrees180;
                    requestedXDocRotation = CscXDocRotationTypeEnum.CscXDocRotationDegrees180;
                    break;
                case MpsRotationType.MpsRTNoRotation:
                    break;
                default:
                    break;
            }

            if (bRotate)
            {
                // The page is rotated before the project event, so handlers see the corrected
                // page.
                _xDoc.CDoc.Pages.get_ItemByIndex(index).Rotate(recognizedXDocRotation);
            }

            _projectLoader.Project.RaiseEventRotateXDocPage(CscAutoRotation.CscAutoRotationIter, _xDoc, index, recognizedXDocRotation, out bCancel, out bDocPageRotated);

            // On cancel, the rotation is undone with the opposite angle and the page's earlier
            // Rotation value is put back.
            if (bCancel)
            {
                if (bRotate)
                {
                    _xDoc.CDoc.Pages.get_ItemByIndex(index).Rotate(requestedXDocRotation);
                    _xDoc.CDoc.Pages.get_ItemByIndex(index).Rotation = curXDocRotation;
                }
                bRotated = false;
                return;
            }

            // If the event reports that the page was rotated, the page's Rotation property is
            // reset to 0 degrees.
            if (bDocPageRotated)
            {
                _xDoc.CDoc.Pages.get_ItemByIndex(index).Rotation = CscXDocRotationTypeEnum.CscXDocRotationDegrees0;
            }

            bRotated = true;
        }

        /// <summary>
        /// Looks up the new folder in RootFolder by its global index and initializes its fields
        /// recursively. RootFolder must be set at that time.
        /// </summary>
        private void RootFolderFolderAdded(int globalParentFolderIndex, int globalFolderIndex)
        {
            CscXFolder addedFolder = RootFolder.GetFolderByGlobalIndex(globalFolderIndex);
            _projectLoader.Project.InitializeFolderFieldsRecursive(addedFolder);
        }
        #endregion


        /// <summary>
        /// Decrypts each "|"-separated part on its own and joins the results with "|". Empty parts
        /// stay empty, so "x||y" yields three parts with an empty middle part. An empty or null
        /// input returns an empty string.
        /// </summary>
        private string Decrypt(string code)
        {
            if (string.IsNullOrEmpty(code))
            {
                return string.Empty;
            }
            string[] parameters = code.Split(Convert.ToChar("|"));
            if (_decryptor == null)
            {
                // The decryptor is built on the first non-empty call and reused afterwards.
                _decryptor = _tdes.CreateDecryptor(_chabi, _iV);
            }
            string decrypted = null;
            for (int i = 0; i <= (parameters.Length - 1); i++)
            {
                string plaintext;
                if (String.IsNullOrEmpty(parameters[i]))
                {
                    plaintext = String.Empty;
                }
                else
                {
                    byte[] encrypted = Convert.FromBase64String(parameters[i]);
                    MemoryStream ms = new MemoryStream(encrypted);
                    var cs = new CryptoStream(ms, _decryptor, CryptoStreamMode.Read);

                    // The buffer is one byte longer than the ciphertext and starts zero-filled, so
                    // decrypted output shorter than the buffer leaves zero bytes after it.
                    byte[] text = new byte[encrypted.Length + 1];
                    cs.Read(text, 0, text.Length);

                    // Counts zero bytes anywhere in the buffer. That many bytes are then cut from
                    // the end. Example: 11 text bytes in a 17-byte buffer leave 6 zeros, so 11
                    // bytes are kept.
                    Int32 nullCounter = 0;
                    int c;
                    for (c = 0; c <= (text.Length - 1); c++)
                    {
                        if (text[c] == 0)
                        {
                            nullCounter += 1;
                        }
                    }

                    byte[] textarr = new byte[text.Length - nullCounter];
                    for (int d = 0; d <= (textarr.Length - 1); d++)
                    {
                        textarr[d] = text[d];
                    }
                    //note that this strips of ALL trailing /0, not just 1, but acceptable for agreed upon condition 
                    // that trailing /0 is a terminator, not a new character

                    plaintext = Encoding.ASCII.GetString(textarr);
                }

                // Joining with "|" rebuilds the same layout as the input, which InitGaltarixObjects
                // splits again.
                if (i == 0)
                {
                    decrypted = plaintext;
                }
                else
                {
                    decrypted = decrypted + "|" + plaintext;
                }

            }

            return decrypted;
        }

        /// <summary>
        /// Sets the key and IV, substitutes a built-in code for each argument that is empty or just
        /// "|||", then decrypts all four codes and activates the licenses.
        /// </summary>
        public void ActivateLicense(string imageCode, string xDocCode, string projectCode, string recognizerCode)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(ServiceMutex, ref lockTaken);
                // Key and IV are assigned here on every call, before any Decrypt call below needs
                // them.
                _chabi = Convert.FromBase64String("<DECRYPTION_KEY_BASE64>");
                _iV = Convert.FromBase64String("<DECRYPTION_IV_BASE64>");

                // The single | evaluates both tests; a null argument compares unequal to "|||"
                // without throwing.
                if (string.IsNullOrEmpty(imageCode) | imageCode == "|||")
                {
                    imageCode = "<DEFAULT_IMAGE_LICENSE_CODE>";
                }

                if (string.IsNullOrEmpty(xDocCode) | xDocCode == "|||")
                {
                    xDocCode = "<DEFAULT_XDOC_LICENSE_CODE>";
                }

                if (string.IsNullOrEmpty(projectCode) | projectCode == "|||")
                {
                    projectCode = "<DEFAULT_PROJECT_LICENSE_CODE>";
                }

                if (string.IsNullOrEmpty(recognizerCode) | recognizerCode == "|||")
                {
                    recognizerCode = "<DEFAULT_RECOGNIZER_LICENSE_CODE>";
                }

                // Each code is decrypted into the same four-part layout that InitGaltarixObjects
                // splits on "|".
                var decryptImageCode = Decrypt(imageCode);
                var decryptXDocCode = Decrypt(xDocCode);
                var decryptProjectCode = Decrypt(projectCode);
                var decryptRecognizerCode = Decrypt(recognizerCode);
                InitGaltarixObjects(decryptImageCode, decryptXDocCode, decryptProjectCode, decryptRecognizerCode);
                _lastOperationTime = DateTime.Now;
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(ServiceMutex);
                }
            }
        }

        /// <summary>
        /// Sets the retry behaviour of HAFileOperations (switch, total retry seconds, pause between
        /// tries) for all later folder and document loads and saves.
        /// </summary>
        public void SupportHighAvailability(bool bHighAvailability, int maxRetrySeconds, int milliSecondsBetweenTries)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(ServiceMutex, ref lockTaken);
                HAFileOperations.InitializeHAParameters(bHighAvailability, maxRetrySeconds, milliSecondsBetweenTries);
                _lastOperationTime = DateTime.Now;
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(ServiceMutex);
                }
            }
        }

        /// <summary>
        /// Fuzzy-searches the project database named by schedulerTask.Data and returns the full
        /// record data of at most MaxResultRows hits.
        /// </summary>
        public List<string[]> FuzzySearch(SchedulerTask schedulerTask)
        {
            bool lockTaken = false;
            try
            {
                Monitor.Enter(ServiceMutex, ref lockTaken);
                _projectLoader.LoadProject(_metrics, schedulerTask, false);
                var retList = new List<String[]>();

                int DBFieldCount;
                CscDatabase DB;
                try
                {
                    // Any failure in finding the database or reading its field count is rethrown
                    // as "Missing DB!".
                    DB = _projectLoader.Project.Databases.get_ItemByName(schedulerTask.Data);
                    DBFieldCount = DB.FieldCount;
                }
                catch (Exception ex)
                {
                    throw new ApplicationException("Missing DB!", ex);
                }
                // A database with no fields is rejected before searching.
                if (DBFieldCount == 0)
                {
                    throw new ApplicationException("Empty DB!");
                }

                // NOTE ABOUT FUZZYSEARCH
                // In order for FuzzSearch to work, all fields in the search string must be wrapped in the fuzzy tag.
                // That is, one must place the string ### SEARCH FUZZY ### at the beginning of the string, before the 
                // first character of the field of interest being queried and ### ENDSEARCH ### at the end of the same field. 
                // If it is desired to ignore or wildcard certain fields in the DB, even when these fields are in the 
                // search string, place the tag ### SEARCH IGNORE ### at the beginning of the string.

                // Create a search string that consits of all fields from the schedulerTask (can be multiple database rows).
                var fieldArr = new int[1];
                // Only the first row of DbData is used. Its values are joined with spaces into a
                // single search string.
                var databaseFields = new string[] { String.Join(" ", schedulerTask.DbData[0]) };
                CscDatabaseResItems DBResItems;

                try
                {
                    // fieldArr is a one-element int array that holds 0.
                    DBResItems = DB.Search(ref databaseFields, ref fieldArr, CscQueryEvalMode.CscQueryModeFuzzyMetaphone, schedulerTask.MaxResultRows);
                }
                catch (Exception ex)
                {
                    throw new ApplicationException("Fuzzy DB search failed!", ex);
                }

                var DBResItemsCount = DBResItems.Count;

                // Select the "top" maxResultRows
                if (DBResItemsCount > schedulerTask.MaxResultRows)
                {
                    DBResItemsCount = schedulerTask.MaxResultRows;
                }
                for (int I = 0; I < DBResItemsCount; I++)
                {
                    CscDatabaseResItem DBResItem = DBResItems.get_Item(I);
                    // Each hit's record id is turned into the record's field values, which are
                    // added in hit order.
                    string[] returnFields = DB.GetRecordData(DBResItem.RecID);
                    retList.Add(returnFields);
                }
                _lastOperationTime = DateTime.Now;
                return retList;
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(ServiceMutex);
                }
            }
        }

        /// <summary>
        /// Reports whether the last document run failed during OCR; InternalProcessDocument resets
        /// it for each document.
        /// </summary>
        public bool IsFrError()
        {
            return _isFrError;
        }
    }
}
