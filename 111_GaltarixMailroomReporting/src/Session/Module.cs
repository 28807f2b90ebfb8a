/*
 * Abstract base for the mailroom modules that report to the reporting integration library. The
 * constructor sets up a shared log4net logger and, when not disabled, subscribes to database
 * errors and sets session-type flags from the exact subclass. The expected call order is Start
 * (decides IsEnabled and opens the module session), then OpenBatch or CreateChildBatch, then
 * document, page, move and bulk-update events, then CloseBatch or CloseChildBatch, and finally
 * Stop. Every batch event method returns early when reporting is off for the session or the batch,
 * and logs exceptions instead of rethrowing them.
 */
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Mailroom.Common;
using Galtarix.Reporting.Integration;
using log4net;
using log4net.Appender;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;

namespace Galtarix.Mailroom.Reporting.Session
{
    public abstract class Module
    {
        /// <summary>
        /// Any non-empty value in this environment variable makes Start enable reporting,
        /// overriding the app registration check, the target URL check and the constructor's
        /// isDisabled flag.
        /// </summary>
        private const string ENV_FORCE_REPORTING = "ForceReporting";

        /// <summary>
        /// Static, so one logger is shared by all Module instances; each constructor reassigns it
        /// after configuring the repository.
        /// </summary>
        private static ILog m_log4NetLogger;
        private IBatchSession m_batchSession;
        private Batch m_batch;
        /// <summary>
        /// The child batch pair is set by CreateChildBatch and released by CloseChildBatch,
        /// independently of the main batch pair above.
        /// </summary>
        private IBatchSession m_childBatchSession;
        private Batch m_childBatch;
        private ISession     m_moduleSession;
        private ModuleType   m_moduleType;
        private ISessionType m_sessionType;
        private string   m_moduleName;
        private string   m_moduleID;
        private bool     m_isDisabled;
        /// <summary>
        /// Per-batch switch flipped by Disable and Enable; every batch event method checks it
        /// together with m_isEnabled.
        /// </summary>
        private bool     m_isDisabledPerBatch;
        /// <summary>
        /// Computed only in Start, so it is false and all batch events are no-ops until Start has
        /// run.
        /// </summary>
        private bool     m_isEnabled;
        /// <summary>
        /// Remembers whether the last StartBulkUpdate targeted the child batch, so EndBulkUpdate,
        /// which takes no such parameter, goes to the same batch.
        /// </summary>
        private bool     m_startBulkUpdateForChildBatch;

        #region Public properties

        internal ILog Logger
        {
            get { return m_log4NetLogger; }
        }

        internal Batch Batch
        {
            get { return m_batch; }
        }

        internal Batch ChildBatch
        {
            get { return m_childBatch; }
        }

        internal IBatchSession ChildBatchSession
        {
            get { return m_childBatchSession; }
        }

        internal IBatchSession BatchSession
        {
            get { return m_batchSession; }
            // The only settable property here; replacing the session does not replace m_batch,
            // which keeps the session it was built with.
            set { m_batchSession = value; }
        }

        internal ModuleType ModuleType
        {
            get { return m_moduleType; }
        }

        internal ISessionType SessionType
        {
            get { return m_sessionType; }
        }

        internal bool StartBulkUpdateForChildBatch
        {
            get { return m_startBulkUpdateForChildBatch; }
        }

        /// <summary>
        /// Check if the given appId has an entry in the registration database
        /// </summary>
        /// <param name="appId">the application id</param>
        public bool IsEnabledForAppId(string appId)
        {
            // Answers from the library directly, independent of Start, the isDisabled flag and the
            // ForceReporting variable.
            return Galtarix.Reporting.Integration.Reporting.IsEnabled(appId);
        }

        /// <summary>
        /// Returns wether this session will report or not
        /// </summary>
        public bool IsEnabled
        {
            get { return m_isEnabled; }
        }

        /// <summary>
        /// Returns wether this session from being reporting next batch
        /// </summary>
        internal bool IsDisabledPerBatch
        {
            get { return m_isDisabledPerBatch; }
        }

        #endregion Public properties

        #region Constructor

        protected Module(bool isDisabled)
        {
            // Create log4net logger
            string codeBase = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ReportingLog.config");
            var fileInfo = new FileInfo(codeBase);
            // An existing repository with this name is reused and a new one is created only when
            // none exists, so later Module instances share the first one's repository.
            // ConfigureAndWatch also reloads ReportingLog.config from the application base
            // directory when that file changes.
            var repo = LogManager.GetAllRepositories().FirstOrDefault(r => r.Name == "Galtarix.Mailroom.Reporting") ?? LogManager.CreateRepository("Galtarix.Mailroom.Reporting");
            log4net.Config.XmlConfigurator.ConfigureAndWatch(repo, fileInfo);
            m_log4NetLogger = LogManager.GetLogger("Galtarix.Mailroom.Reporting", MethodBase.GetCurrentMethod().DeclaringType);
            m_isDisabled = isDisabled;

            if (m_log4NetLogger.IsDebugEnabled)
            {
                m_log4NetLogger.Debug("Global flag for Reporting: _isDisabled = " + m_isDisabled);
            }

            // When disabled, the constructor stops before subscribing to database errors and
            // before creating m_sessionType, which stays null.
            if (m_isDisabled)
            {
                return;
            }

            try
            {
                Galtarix.Reporting.Integration.Reporting.DatabaseError += new DatabaseErrorEventHandler(Reporting_DatabaseError);

                // All five session flags are first reset to false, and the type checks below then
                // set only the ones that apply.
                m_sessionType = Galtarix.Reporting.Integration.Reporting.CreateSessionType();
                m_sessionType.IsAttended = false;
                m_sessionType.IsAutomaticClassification = false;
                m_sessionType.IsCorrection = false;
                m_sessionType.IsRecognition = false;
                m_sessionType.IsValidation = false;

                // Matching uses exact runtime type equality, so a class derived from one of these
                // subclasses matches none of them and m_moduleType keeps its default. Example: a
                // Correction instance gets ModuleType.Correction with IsAttended and IsCorrection
                // true and the other flags false.
                var type = GetType();
                if (type == typeof(Server))
                {
                    m_moduleType = ModuleType.Server;
                    m_sessionType.IsAutomaticClassification = true;
                    m_sessionType.IsRecognition = true;
                }
                else if (type == typeof(DocumentReview))
                {
                    m_moduleType = ModuleType.DocumentReview;
                    m_sessionType.IsAttended = true;
                }
                else if (type == typeof(Correction))
                {
                    m_moduleType = ModuleType.Correction;
                    m_sessionType.IsAttended = true;
                    m_sessionType.IsCorrection = true;
                }
                else if (type == typeof(Validation))
                {
                    m_moduleType = ModuleType.Validation;
                    m_sessionType.IsAttended = true;
                    m_sessionType.IsValidation = true;
                }
                else if (type == typeof(Verification))
                {
                    m_moduleType = ModuleType.Verification;
                    m_sessionType.IsAttended = true;
                }
                else if (type == typeof(KBLearningServer))
                {
                    // KBLearningServer only gets its module type; all session flags stay false.
                    m_moduleType = ModuleType.KBLearningServer;
                }

                if (m_log4NetLogger.IsDebugEnabled)
                {
                    String message = "Module - Type: " + m_moduleType + Environment.NewLine;
                    message += "SessionType.IsAttended: " + m_sessionType.IsAttended + "; ";
                    message += "IsAutomaticClassification: " + m_sessionType.IsAutomaticClassification + "; ";
                    message += "IsCorrection: " + m_sessionType.IsCorrection + "; ";
                    message += "IsRecognition: " + m_sessionType.IsRecognition + "; ";
                    message += "IsValidation: " + m_sessionType.IsValidation + "; ";
                    m_log4NetLogger.Debug(message);
                }
            }
            catch (Exception ex)
            {
                // Failures during setup are logged only; the object is still constructed, possibly
                // with a partly configured session type.
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("Error in Module constructor", ex);
            }
        }
        #endregion Constructor

        #region Reporting_DatabaseError related

        public class ForwardDatabaseErrorEventArgs : EventArgs
        {
            /// <summary>
            /// Carries the library's original event arguments unchanged to subscribers of
            /// ForwardDatabaseError.
            /// </summary>
            public DatabaseErrorEventArgs Database;
        }

        /// <summary>
        /// DatabaseErrorEvent will be propagated through this public event
        /// </summary>
        public event EventHandler<ForwardDatabaseErrorEventArgs> ForwardDatabaseError;

        #endregion Reporting_DatabaseError related

        #region Public Methods

        /// <summary>
        /// Disables the reporting for the current batch
        /// </summary>
        public void Disable()
        {
            m_isDisabledPerBatch = true;
        }

        /// <summary>
        /// Enables the reporting for the current batch
        /// </summary>
        public void Enable()
        {
            m_isDisabledPerBatch = false;
        }

        /// <summary>
        /// Starts the module session.
        /// </summary>
        public void Start(ISessionInfo sessionInfo)
        {
            try
            {
                if (!m_isDisabled)
                {
                    // Removing before adding leaves exactly one subscription even though the
                    // constructor already added one. This also holds when Start runs again after
                    // Stop. Delegates with the same target and method compare equal, so removing a
                    // new delegate instance detaches the earlier one.
                    Galtarix.Reporting.Integration.Reporting.DatabaseError -= new DatabaseErrorEventHandler(Reporting_DatabaseError);
                    Galtarix.Reporting.Integration.Reporting.DatabaseError += new DatabaseErrorEventHandler(Reporting_DatabaseError);
                }

                // Example: the AppId is registered, a target URL is returned and the module is not
                // disabled, so reporting is enabled. If ForceReporting is set to any non-empty
                // value, reporting is enabled whatever the other three checks return.
                m_isEnabled = (Galtarix.Reporting.Integration.Reporting.IsEnabled(sessionInfo.AppId) && !String.IsNullOrEmpty(Galtarix.Reporting.Integration.Reporting.GetTargetUrl(sessionInfo.AppId)) && !m_isDisabled)
                              || !String.IsNullOrEmpty(Environment.GetEnvironmentVariable(ENV_FORCE_REPORTING));

                if (m_log4NetLogger.IsDebugEnabled)
                {
                    m_log4NetLogger.Debug("Start: Reporting is enabled = " + m_isEnabled);
                }

                if (!IsEnabled)
                {
                    return;
                }

                // For Validation the step number is appended to the caller's
                // sessionInfo.ModuleName in place, using invariant culture. That changed name is
                // what gets opened, stored and logged below.
                if (GetType() == typeof(Validation))
                {
                    var V = (Validation)this;
                    sessionInfo.ModuleName += V.Step.ToString(CultureInfo.InvariantCulture);
                }

                // The opened session is what OpenBatch and CreateChildBatch later use; name and id
                // are kept only for the close-session log line.
                m_moduleSession = Galtarix.Reporting.Integration.Reporting.Open(sessionInfo);
                m_moduleName = sessionInfo.ModuleName;
                m_moduleID = sessionInfo.ModuleId;

                WriteLogOpenSession(sessionInfo);
            }
            catch (Exception ex)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("Error in Start", ex);
            }
        }

        /// <summary>
        /// Stops the module session.
        /// </summary>
        public void Stop()
        {
            // When reporting is disabled, Stop only removes the database-error subscription from
            // the constructor.
            if (!IsEnabled)
            {
                // Returns without logging off or closing the library, since no session was opened
                // while reporting was off.
                Galtarix.Reporting.Integration.Reporting.DatabaseError -= new DatabaseErrorEventHandler(Reporting_DatabaseError);
                return;
            }

            try
            {
                // The module session is logged off before the library is closed, and the field is
                // cleared so it cannot be reused.
                m_moduleSession.Logoff();
                m_moduleSession = null;

                Galtarix.Reporting.Integration.Reporting.DatabaseError -= new DatabaseErrorEventHandler(Reporting_DatabaseError);

                if (m_log4NetLogger.IsDebugEnabled)
                {
                    m_log4NetLogger.Debug("Stop: before Closing reporting threads");
                }

                Galtarix.Reporting.Integration.Reporting.Close();

                WriteLogCloseSession();
            }
            catch (Exception ex)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("Error in Stop", ex);
            }
        }

        /// <summary>
        /// The open batch event that is fired by the modules
        /// </summary>
        public void OpenBatch(CscProject project, CscXFolder rootXFolder, IBatchInfo batchInfo)
        {
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            try
            {
                var batch = new Batch();
                // A throwaway Batch is used only to convert the incoming id with GetGUID, and the
                // result is written back into the caller's batchInfo before the batch is opened
                // and logged.
                batchInfo.Id = batch.GetGUID(batchInfo.Id);
                m_batchSession = m_moduleSession.OpenBatch(batchInfo, m_sessionType);
                // The Batch receives this module as well as the session and project, and becomes
                // the target of all later non-child batch events.
                m_batch = new Batch(m_batchSession, m_sessionType, project, this);
                WriteLogOpenBatch(batchInfo);
                // Documents are read from the XFolder only after the batch session exists and the
                // open has been logged.
                m_batch.InitDocuments(rootXFolder);
            }
            catch (Exception ex)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("Error in OpenBatch", ex);
            }
        }

        /// <summary>
        /// The close batch event that is fired by the modules
        /// </summary>
        public void CloseBatch(CscXFolder rootXFolder, BatchState batchState)
        {
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            try
            {
                // The downcasts are valid because m_moduleType was set in the constructor from the
                // exact runtime type. The switch lets each subclass run its own close steps before
                // the common batch close below.
                switch (m_moduleType)
                {
                    case ModuleType.Correction:
                        var correction = (Correction)this;
                        correction.InternalCloseBatch(rootXFolder, batchState);
                        break;
                    case ModuleType.DocumentReview:
                        var dr = (DocumentReview)this;
                        dr.InternalCloseBatch(rootXFolder, batchState);
                        break;
                    case ModuleType.KBLearningServer:
                        var kbls = (KBLearningServer)this;
                        kbls.InternalCloseBatch(rootXFolder, batchState);
                        break;
                    case ModuleType.Server:
                        var server = (Server)this;
                        server.InternalCloseBatch(rootXFolder, batchState);
                        break;
                    case ModuleType.Validation:
                        var validation = (Validation)this;
                        validation.InternalCloseBatch(rootXFolder, batchState);
                        break;
                    case ModuleType.Verification:
                        var verification = (Verification)this;
                        verification.InternalCloseBatch(rootXFolder, batchState);
                        break;
                }
            }
            catch (Exception ex)
            {
                // A failure in the subclass close step is logged, and the second block still
                // closes the batch session.
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("CloseBatch: InternalCloseBatch", ex);
            }

            try
            {
                // An empty page list is passed; pages are not reported separately on close.
                var pages = new List<IPage>();
                // Batch fields are refreshed from the XFolder and the document list is read before
                // Close, so both reflect the final state of the batch.
                List<IBatchField> batchFields = m_batch.UpdateBatchFields(rootXFolder);
                List<IDocument> documents = m_batch.GetIDocuments();

                m_batchSession.Close(batchState, pages, documents, batchFields);

                WriteLogCloseBatch(m_batch.Documents, batchFields, batchState);
            }
            catch (Exception ex)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("CloseBatch", ex);
            }
            finally
            {
                // The batch is released and cleared even if closing or logging throws, so a new
                // OpenBatch is needed before further batch events.
                if (m_batch != null)
                {
                    m_batch.Close();
                    m_batch = null;
                }
            }
        }

        /// <summary>
        /// The create child batch event that is fired by the modules
        /// </summary>
        public void CreateChildBatch(CscProject project, CscXFolder rootXFolder, IBatchInfo batchInfo)
        {
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            try
            {
                var batch = new Batch();
                // Uses the same id conversion as OpenBatch, but a new batch is created through
                // CreateBatch rather than an existing one being opened.
                batchInfo.Id = batch.GetGUID(batchInfo.Id);
                m_childBatchSession = m_moduleSession.CreateBatch(batchInfo, m_sessionType);
                // Stored separately from m_batch, so a child batch can be built and filled while
                // the parent batch stays open.
                m_childBatch = new Batch(m_childBatchSession, m_sessionType, project, this);
                WriteLogCreateBatch(batchInfo);
                m_childBatch.InitDocuments(rootXFolder);
            }
            catch (Exception ex)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("Error in CreateChildBatch", ex);
            }
        }

        /// <summary>
        /// The close child batch event that is fired by the modules
        /// </summary>
        public void CloseChildBatch(CscXFolder rootXFolder, BatchState batchState)
        {
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            try
            {
                var pages = new List<IPage>();
                List<IBatchField> batchFields = m_childBatch.UpdateBatchFields(rootXFolder);
                List<IDocument> documents = m_childBatch.GetIDocuments();

                m_childBatchSession.Close(batchState, pages, documents, batchFields);

                WriteLogCloseBatch(m_childBatch.Documents, batchFields, batchState);
            }
            catch (Exception ex)
            {
                if (Logger != null)
                    Logger.Error("Error in CloseBatch", ex);
            }
            finally
            {
                // Like CloseBatch this cleanup is in finally, so the child batch is released and
                // cleared even if Close or logging throws.
                if (m_childBatch != null)
                {
                    m_childBatch.Close();
                    m_childBatch = null;
                }
            }
        }

        public void StartBulkUpdate(ItemSource itemSource, bool executedForChildBatch = false)
        {
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            // Stored before the try, so EndBulkUpdate routes to the same batch even if this call
            // throws.
            m_startBulkUpdateForChildBatch = executedForChildBatch;

            try
            {
                if (!executedForChildBatch)
                {
                    m_batch.StartBulkUpdate(itemSource);
                }
                else
                {
                    m_childBatch.StartBulkUpdate(itemSource);
                }
            }
            catch (Exception ex)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("Error in StartBulkUpdate with startBulkUpdateForChildBatch = " + m_startBulkUpdateForChildBatch, ex);
            }
        }

        public void EndBulkUpdate(ItemSource itemSource, CscXFolder xRootFolder, ModifiedInfo modifiedInfo)
        {
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            try
            {
                if (!m_startBulkUpdateForChildBatch)
                {
                    // EndBulkUpdate routes by the stored flag, so it must follow the matching
                    // StartBulkUpdate; a second StartBulkUpdate in between redirects it.
                    m_batch.EndBulkUpdate(itemSource, xRootFolder, modifiedInfo);
                }
                else
                {
                    m_childBatch.EndBulkUpdate(itemSource, xRootFolder, modifiedInfo);
                }
            }
            catch (Exception ex)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("Error in EndBulkUpdate with startBulkUpdateForChildBatch = " + m_startBulkUpdateForChildBatch, ex);
            }
        }

        public void RejectDocument(string documentGUID, string rejectionNote, bool executedForChildBatch = false)
        {
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            try
            {
                if (!executedForChildBatch)
                {
                    // Reject and Unreject share Batch.RejectDocument: rejecting passes true with
                    // the note, and unrejecting passes false with an empty note.
                    m_batch.RejectDocument(documentGUID, true, rejectionNote);
                }
                else
                {
                    m_childBatch.RejectDocument(documentGUID, true, rejectionNote);
                }
            }
            catch (Exception ex)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("Error in RejectDocument", ex);
            }
        }

        public void UnrejectDocument(string documentGUID, bool executedForChildBatch = false)
        {
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            try
            {
                if (!executedForChildBatch)
                {
                    m_batch.RejectDocument(documentGUID, false, "");
                }
                else
                {
                    m_childBatch.RejectDocument(documentGUID, false, "");
                }
            }
            catch (Exception ex)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("Error in UnrejectDocument", ex);
            }
        }

        public void RejectPage(string documentGUID, string pageGUID, string rejectionNote, bool executedForChildBatch = false)
        {
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            try
            {
                if (!executedForChildBatch)
                {
                    // Same pattern as for documents, but the page is identified by both its
                    // document GUID and its page GUID.
                    m_batch.RejectPage(documentGUID, pageGUID, true, rejectionNote);
                }
                else
                {
                    m_childBatch.RejectPage(documentGUID, pageGUID, true, rejectionNote);
                }
            }
            catch (Exception ex)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("Error in RejectPage", ex);
            }
        }

        public void UnrejectPage(string documentGUID, string pageGUID, bool executedForChildBatch = false)
        {
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            try
            {
                if (!executedForChildBatch)
                {
                    m_batch.RejectPage(documentGUID, pageGUID, false, "");
                }
                else
                {
                    m_childBatch.RejectPage(documentGUID, pageGUID, false, "");
                }
            }
            catch (Exception ex)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("Error in UnrejectPage", ex);
            }
        }

        public void MoveDocumentIntoChildBatch(CscXDocInfo xDocInfo)
        {
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            try
            {
                // Uses the child batch from CreateChildBatch; before that, or after
                // CloseChildBatch, ChildBatch is null and the resulting exception is logged.
                ChildBatch.MoveDocumentIn(xDocInfo);
            }
            catch (Exception ex)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("Error in MoveDocumentIn", ex);
            }
        }

        public void MoveFolderIntoChildBatch(CscXFolder xFolder)
        {
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            // Only a non-null root folder is refused and logged here; a null folder passes on to
            // MoveFolderIn inside the try.
            if (xFolder != null && xFolder.IsRootFolder)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("MoveFolderIn: Given folder is either a rootfolder or nothing.");

                return;
            }

            try
            {
                ChildBatch.MoveFolderIn(xFolder);
            }
            catch (Exception ex)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("Error in MoveFolderIn", ex);
            }
        }

        public void MoveDocumentOut(CscXDocInfo xDocInfo)
        {
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            try
            {
                // Documents are moved out of the main batch built by OpenBatch or
                // InternalCreateBatch.
                Batch.MoveDocumentOut(xDocInfo);
            }
            catch (Exception ex)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("Error in MoveDocumentOut", ex);
            }
        }

        public void MoveFolderOut(CscXFolder xFolder)
        {
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            // The same root-folder check as MoveFolderIntoChildBatch applies before removing a
            // folder from the main batch.
            if (xFolder != null && xFolder.IsRootFolder)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("MoveFolderOut: Given folder is either a rootfolder or nothing.");

                return;
            }

            try
            {
                Batch.MoveFolderOut(xFolder);
            }
            catch (Exception ex)
            {
                if (m_log4NetLogger != null)
                    m_log4NetLogger.Error("Error in MoveFolderOut", ex);
            }
        }

        /// <summary>
        /// Unlike OpenBatch, this has no enabled check, no id conversion and no try, so exceptions
        /// go to the caller, and it replaces the main batch rather than the child.
        /// </summary>
        internal void InternalCreateBatch(CscProject project, CscXFolder rootXFolder, IBatchInfo batchInfo)
        {
            m_batchSession = m_moduleSession.CreateBatch(batchInfo, m_sessionType);
            m_batch = new Batch(m_batchSession, m_sessionType, project, this);
            WriteLogCreateBatch(batchInfo);
            m_batch.InitDocuments(rootXFolder);
        }

        internal string CreateLogStringForFields(IDocument document)
        {
            // Builds a semicolon-separated table with a header row and then one row per field.
            // Example: two fields give the header plus two rows, each starting on a new line.
            var message = Environment.NewLine + "NAME;VALUE;CONFIDENCE;ISVALID;ROWID;";

            for (int i = 0; i < document.Fields.Count; i++)
            {
                IField field = document.Fields[i];
                message += Environment.NewLine + field.Name + ";" + field.Value + ";" + field.Confidence + ";" + field.IsValid + ";" + field.RowId + ";";
            }

            return message;
        }
        #endregion Public Methods

        #region Private Methods

        private void WriteLogOpenSession(ISessionInfo sessionInfo)
        {
            m_log4NetLogger.Info("*****************************************");
            String message = "[OpenSession] ";

            message += "sessionInfo.AppId: " + sessionInfo.AppId + "; ";
            message += "sessionInfo.MachineName: " + sessionInfo.MachineName + "; ";
            message += "sessionInfo.ModuleId: " + sessionInfo.ModuleId + "; ";
            message += "sessionInfo.ModuleName: " + sessionInfo.ModuleName + "; ";
            message += "sessionInfo.SiteId: " + sessionInfo.SiteId + "; ";
            message += "sessionInfo.SiteName: " + sessionInfo.SiteName + "; ";
            message += "sessionInfo.Station: " + sessionInfo.Station + "; ";
            message += "sessionInfo.UserId: " + sessionInfo.UserId + "; ";
            message += "sessionInfo.UserName: " + sessionInfo.UserName + "; ";

            m_log4NetLogger.Info(message);
        }

        private void WriteLogCloseSession()
        {
            m_log4NetLogger.Info("[CloseSession] - " + m_moduleName + "; " + m_moduleID);
        }

        private void WriteLogCreateBatch(IBatchInfo batchInfo)
        {
            String message = "[CreateBatch] ";

            message += "batchInfo.Id: " + batchInfo.Id + ";";
            message += "batchInfo.Name: " + batchInfo.Name + ";";
            message += "batchInfo.Priority: " + batchInfo.Priority + ";";
            message += "batchInfo.Class: " + batchInfo.Class + ";";
            message += "batchInfo.Description: " + batchInfo.Description + ";";
            message += "batchInfo.ClassDescription: " + batchInfo.ClassDescription + ";";

            Logger.Info(message);
        }

        private void WriteLogOpenBatch(IBatchInfo batchInfo)
        {
            String message = "[OpenBatch] ";

            message += "batchInfo.Id: " + batchInfo.Id + "; ";
            message += "batchInfo.Name: " + batchInfo.Name + "; ";
            message += "batchInfo.Priority: " + batchInfo.Priority + "; ";
            message += "batchInfo.Class: " + batchInfo.Class + "; ";
            message += "batchInfo.Description: " + batchInfo.Description + "; ";
            message += "batchInfo.ClassDescription: " + batchInfo.ClassDescription + "; ";

            m_log4NetLogger.Info(message);
        }

        private void WriteLogCloseBatch(List<Document> documents, List<IBatchField> batchFields, BatchState batchState)
        {
            String message = "[CloseBatch]" + " BatchState: " + batchState + ";" + Environment.NewLine;

            // Batch fields are logged as NAME;VALUE rows, and then each document's id, pages,
            // document data, the two performance views and its fields.
            message += "BatchFields: " + "\nNAME;VALUE;";
            for (int i = 0; i < batchFields.Count; i++)
            {
                message += Environment.NewLine + batchFields[i].Name + ";" + batchFields[i].Value + ";";
            }

            message += "\nNumber of reported documents: " + documents.Count + ";" + Environment.NewLine;
            foreach (var Doc in documents)
            {
                message += "DocId: " + Doc.ReportingDocument.Id + Environment.NewLine;
                message += Doc.CreateLogStringForPages(Environment.NewLine);
                message += Doc.CreateLogStringForDocument(";") + Environment.NewLine;
                message += Doc.CreateLogStringForPerformance(";", true) + Environment.NewLine;
                message += Doc.CreateLogStringForPerformance(";", false) + Environment.NewLine;
                message += Doc.CreateLogStringForFields() + Environment.NewLine;
            }

            m_log4NetLogger.Info(message);
        }

        // Implements the propagation + binding of Database error events
        private void Reporting_DatabaseError(DatabaseErrorEventArgs args)
        {
            // With no subscribers the library event is dropped; otherwise it is re-raised with
            // this module as sender.
            if (ForwardDatabaseError == null)
            {
                return;
            }

            var forwardArgs = new ForwardDatabaseErrorEventArgs();
            forwardArgs.Database = args;

            ForwardDatabaseError(this, forwardArgs);
        }

        #endregion Private Methods

    }
}
