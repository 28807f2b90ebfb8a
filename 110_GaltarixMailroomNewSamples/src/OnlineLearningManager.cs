/*
 * Coordinates online learning for a batch by driving a new samples manager and three learners
 * (Dskb, Neptune and classification) through a fixed cycle. InitBatch stores the project and
 * initializes each part, ProcessDoc runs once per document, and DeinitBatch tears the parts down
 * and returns the counts gathered in a shared OnlineLearningProcessingResult. Log messages from
 * all parts go through LogAction into the Log event, and the classification learner's save request
 * is passed on as SaveXFolderEvent. NewSamplesManager must be assigned before InitBatch, since
 * every batch step calls into it, and lock files held by the learners are released on init, deinit
 * and Dispose.
 */
using System;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.Extensions;
using Galtarix.Cascade.XDoc;
using Galtarix.Mailroom.ClientLogic;
using Galtarix.Mailroom.ClientLogic.NewSamples;
using Galtarix.Mailroom.Logger;
using Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning;
using Galtarix.Mailroom.NewSamples.Dskb;
using Galtarix.Mailroom.NewSamples.Neptune;
using Galtarix.Mailroom.NewSamples.NewSamples;
using Galtarix.Transformation.Shared;

namespace Galtarix.Mailroom.NewSamples
{
    /// <summary>
    /// Definition of the DLL entry
    /// </summary>
    /// 
    public class OnlineLearningManager : IDisposable
    {
        public delegate void LogEventHandler(LogLevels logType, string functionName, string message);
        public event LogEventHandler Log;
        public event Action SaveXFolderEvent;

        private CscProject _project;
        private bool _conversionCanceled;
        private bool _byHandlingException;

        private long _progressEventTriggerTimingMilliseconds = 250;
        private readonly DskbOnlineLearning _dskbOnlineLearning;
        private readonly NeptuneOnlineLearning _neptunOnlineLearning;
        /// <summary>
        /// Internal and assignable; the constructor subscribes LogAction and SaveXFolderAction to
        /// the instance it creates, and Dispose unsubscribes from whichever instance is current at
        /// that time.
        /// </summary>
        internal IClassificationOnlineLearning ClassificationOnlineLearning;
        private INewSamplesManager _newSamplesManager;
        /// <summary>
        /// Counts for the current batch: replaced by InitBatch, filled by the Execute methods and
        /// learners during ProcessDoc, and returned by DeinitBatch.
        /// </summary>
        private OnlineLearningProcessingResult _processingResult;

        internal DskbOnlineLearning DskbOnlineLearning => _dskbOnlineLearning;

        /// <summary>
        ///     new samples manager instance to use.
        ///     it can be set from outside to use an existing one.
        ///     for processing outside, you need to set it to the current one.
        /// </summary>
        public INewSamplesManager NewSamplesManager
        {
            get => _newSamplesManager;
            set
            {
                // Assigning the same instance again returns early, so LogAction is never
                // subscribed twice, which would duplicate every message.
                if (value == _newSamplesManager)
                    return;

                if (_newSamplesManager != null)
                    _newSamplesManager.LogEvent -= LogAction;

                // Null clears the manager, but InitBatch, ProcessDoc and DeinitBatch all need a
                // non-null one.
                if (value != null)
                    value.LogEvent += LogAction;

                _newSamplesManager = value;
            }
        }

        /// <summary>
        /// Standard Constructor of the DLL Class
        /// </summary>
        public OnlineLearningManager(TerminateWaitingSignal terminateWaitingSignal)
        {
            LogAction(LogLevels.logINFO, "OnlineLearningManager.CTOR", "START Creating Online Learning Manager");

            // The same learner instances serve every batch. Dskb and Neptune receive LogAction
            // directly, while the classification learner reports through its LogEvent.
            _dskbOnlineLearning = new DskbOnlineLearning(LogAction, terminateWaitingSignal);
            _neptunOnlineLearning = new NeptuneOnlineLearning(LogAction, terminateWaitingSignal);
            ClassificationOnlineLearning = new ClassificationOnlineLearning.ClassificationOnlineLearning(terminateWaitingSignal);
            ClassificationOnlineLearning.LogEvent += LogAction;
            ClassificationOnlineLearning.SaveXFolderEvent += SaveXFolderAction;
            LogAction(LogLevels.logINFO, "OnlineLearningManager.CTOR", "END   Creating Online Learning Manager");
        }

        /// <summary>
        /// Standard Destructor of the DLL Class
        /// </summary>
        ~OnlineLearningManager()
        {
            try
            {
                LogAction(LogLevels.logINFO, "OnlineLearningManager.DTOR", "Disposing Online Learning Manager");
                // Runs the same cleanup as Dispose; because Dispose calls GC.SuppressFinalize, an
                // instance that was disposed explicitly skips this path.
                Dispose();
            }
            catch (Exception)
            {
                // An exception escaping the finalizer thread would end the process.
            }
        }

        /// <summary>
        /// Disposes the instance of the new samples manager
        /// </summary>
        public void Dispose()
        {
            if (_newSamplesManager != null)
                _newSamplesManager.LogEvent -= LogAction;

            ClassificationOnlineLearning.LogEvent -= LogAction;
            ClassificationOnlineLearning.SaveXFolderEvent -= SaveXFolderAction;
            
            ResetLockFiles();

            _project = null;
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// clean online learning manager up for processing
        /// </summary>
        public void InitBatch(CscProject project, string batchName, string batchClassName)
        {
            LogAction(LogLevels.logINFO, "OnlineLearningManager.InitBatch", "START Initialize project");
            // Stored first, because ExecuteClassificationOnlineLearning reads
            // _project.ClassificationOnlineLearning during ProcessDoc.
            _project = project;

            ResetLockFiles();

            LogAction(LogLevels.logINFO, "OnlineLearningManager.InitBatch", "Initializing batch from New Samples Manager");
            // Parts start in the order manager, Dskb, classification, Neptune; DeinitBatch shuts
            // them down in the order classification, Dskb, Neptune, manager.
            _newSamplesManager.InitBatch(project, batchName, batchClassName);
            
            LogAction(LogLevels.logINFO, "OnlineLearningManager.InitBatch", "Initializing batch from Dskb Online Learning");
            _dskbOnlineLearning.InitBatch(project);
            
            LogAction(LogLevels.logINFO, "OnlineLearningManager.InitBatch", "Initializing batch from Classification Online Learning");
            ClassificationOnlineLearning.InitBatch(project);
            
            LogAction(LogLevels.logINFO, "OnlineLearningManager.InitBatch", "Initializing batch from Neptune Online Learning");
            _neptunOnlineLearning.InitBatch(project);

            // A fresh result for each batch, so counts never carry over from the previous batch.
            _processingResult = new OnlineLearningProcessingResult();
            LogAction(LogLevels.logINFO, "OnlineLearningManager.InitBatch", "END   Initialize project");
        }

        public ProcessResult ProcessDoc(CscXDocInfo xDocInfo)
        {
            LogAction(LogLevels.logINFO, "OnlineLearningManager.ProcessDoc", "START Process Document");

            LogAction(LogLevels.logINFO, "OnlineLearningManager.ProcessDoc", "BeforeNeptune");
            // Neptune runs for every document before the marker checks, so its result is returned
            // even for documents not marked for online learning.
            var processNeptuneResult = _neptunOnlineLearning.ProcessDoc(xDocInfo, _processingResult);
            LogAction(LogLevels.logINFO, "OnlineLearningManager.ProcessDoc", "AfterNeptune");

            // The marker is looked up from the document's file name; its DTO carries the
            // OlExtraction, OlSpecific, OlClassification and OlSeparation flags that choose the
            // learners below.
            var oll = new OnlineLearningInfo(xDocInfo.FileName);
            var onlineLearningInfoDto = oll.OnlineLearningInfoDto;
            
            // A document can qualify here without a marker, which is why both early exits also
            // test this value.
            var classificationSeparationSample = xDocInfo.UseForClassificationOnlineLearning(onlineLearningInfoDto.OlSeparation, _project);

            if (!oll.IsFileMarkedForOnlineLearning() && !classificationSeparationSample)
            {
                return processNeptuneResult;
            }

            // Example: only OlSeparation is set and UseForClassificationOnlineLearning returns
            // false, so the document exits here with Neptune's result.
            if (!onlineLearningInfoDto.OlExtraction && 
                !onlineLearningInfoDto.OlSpecific && 
                !onlineLearningInfoDto.OlClassification && 
                !classificationSeparationSample)
            {
                return processNeptuneResult;
            }

            LogAction(LogLevels.logINFO, "OnlineLearningManager.ProcessDoc", "BeforeLoadingXDoc");
            var xDocument = HighAvailability.TryFileOperation(() => xDocInfo.XDocument);
            LogAction(LogLevels.logINFO, "OnlineLearningManager.ProcessDoc", "AfterLoadingXDoc");

            // Generic learning runs when OlClassification or OlExtraction is set, and extraction
            // learning when OlSpecific is set; each is tested on its own, so one document can feed
            // both.
            var processGenericResult = ExecuteGenericOnlineLearning(xDocument, onlineLearningInfoDto, _processingResult);
            var processedExtractionResult = ExecuteExtractionOnlineLearning(xDocInfo, onlineLearningInfoDto, _processingResult);

            // The marker is switched before classification learning runs, so it stays switched
            // even if that step throws.
            if (onlineLearningInfoDto.OlClassification ||
               onlineLearningInfoDto.OlExtraction ||
               onlineLearningInfoDto.OlSpecific ||
               onlineLearningInfoDto.OlSeparation)
            {               
                oll.ActivateOnlineLearningFile(false); // makes it an olt file, so it does not get released again.
                LogAction(LogLevels.logINFO, "OnlineLearningManager.ProcessDoc", "Deactivated the oll file. makes it an olt file, so it does not get released again.");
            }
           
            var processedClassificationResult = ProcessResult.Ignore;
            
            if (classificationSeparationSample)
                processedClassificationResult = ExecuteClassificationOnlineLearning(xDocInfo, _processingResult);
                   
            // Unloads the document only after every learner has used it; the early returns above
            // leave it untouched.
            xDocInfo.UnloadDocument();

            LogAction(LogLevels.logINFO, "OnlineLearningManager.ProcessDoc", "END   Process Document");

            return AnalyzeProcessResult(processedExtractionResult, processNeptuneResult, processedClassificationResult, processGenericResult);
        }       

        /// <summary>
        /// Cleanup after exporting
        /// </summary>
        public OnlineLearningProcessingResult DeinitBatch()
        {
            LogAction(LogLevels.logINFO, "OnlineLearningManager.DeinitBatch", "START DeInit Batch");
            // True only when the remaining allowed classification count is exactly 0; a remaining
            // count of 3 gives false.
            var isNewSamplesDone = _newSamplesManager.GetRemainingAllowedDocumentsForClassification() == 0;

            
            LogAction(LogLevels.logINFO, "OnlineLearningManager.DeinitBatch", "Deinitializing batch from NewSamples Manager");
            ClassificationOnlineLearning.DeinitBatch(isNewSamplesDone);
            LogAction(LogLevels.logINFO, "OnlineLearningManager.DeinitBatch", "Deinitializing batch from Dskb Online Learning");

            _dskbOnlineLearning.DeinitBatch();
            LogAction(LogLevels.logINFO, "OnlineLearningManager.DeinitBatch", "Deinitializing batch from Neptune Online Learning");

            _neptunOnlineLearning.DeinitBatch();
            LogAction(LogLevels.logINFO, "OnlineLearningManager.DeinitBatch", "Deinitializing batch from NewSamples Manager");

            _newSamplesManager.DeinitBatch();
            ResetLockFiles();

            LogAction(LogLevels.logINFO, "OnlineLearningManager.DeinitBatch", "Clear KTM project");
            _project = null;
            // Forces a collection and waits for pending finalizers after the project reference is
            // dropped, so unreachable finalizable objects are finalized before DeinitBatch
            // returns.
            GC.Collect();
          
            GC.WaitForPendingFinalizers();
            LogAction(LogLevels.logINFO, "OnlineLearningManager.DeinitBatch", "END   DeInit Batch");
            return _processingResult;
        }

        internal ProcessResult ExecuteGenericOnlineLearning(CscXDocument xDocument, OnlineLearningInfoDto onlineLearningInfoDto, OnlineLearningProcessingResult processingResult)
        {
            LogAction(LogLevels.logINFO, "OnlineLearningManager.ExecuteGenericOnlineLearning", "Executing Generic Online Learning");
            
            // Only the classification and extraction flags lead to a generic sample; a document
            // with just OlSpecific set is handled by ExecuteExtractionOnlineLearning.
            if (!onlineLearningInfoDto.OlClassification && !onlineLearningInfoDto.OlExtraction)
                return ProcessResult.Ignore;

            _newSamplesManager.AddGenericExtractionSample(xDocument, onlineLearningInfoDto, processingResult);
            return ProcessResult.Ok;
        }

        internal ProcessResult ExecuteExtractionOnlineLearning(CscXDocInfo xDocInfo, OnlineLearningInfoDto onlineLearningInfoDto, OnlineLearningProcessingResult processingResult)
        {
            LogAction(LogLevels.logINFO, "OnlineLearningManager.ExecuteExtractionOnlineLearning", "Executing Extraction Online Learning");
            if (!onlineLearningInfoDto.OlSpecific)
            
                return ProcessResult.Ignore;

            // The quota check comes before the Dskb checks, so ExtrationDocCountReached is
            // recorded even when Dskb is inactive.
            if (_newSamplesManager.IsExtractionDocumentCountReached())
            {
                processingResult.ExtrationDocCountReached = true;
                return ProcessResult.Ignore;
            }

            if (!_dskbOnlineLearning.IsActive() || xDocInfo.ExtractionClass == string.Empty)
                return ProcessResult.Ignore;

            LogAction(LogLevels.logINFO, "OnlineLearningManager.ExecuteExtractionOnlineLearning", "Before");
            var processResult = _dskbOnlineLearning.ProcessDoc(xDocInfo.XDocument, onlineLearningInfoDto, _newSamplesManager, processingResult);
            LogAction(LogLevels.logINFO, "OnlineLearningManager.ExecuteExtractionOnlineLearning", "After");
            return processResult;
        }

        internal ProcessResult ExecuteClassificationOnlineLearning(CscXDocInfo xDocInfo, OnlineLearningProcessingResult processingResult)
        {
            LogAction(LogLevels.logINFO, "OnlineLearningManager.ExecuteClassificationOnlineLearning", "Executing Classification Online Learning");
            if (_newSamplesManager.IsClassificationDocumentCountReached())
            {
                processingResult.ClassificationDocCountReached = true;
                return ProcessResult.Ignore;
            }
            // The DocumentAddedToNewSamples value means a document processed again still adds only
            // one classification sample.
            if (!xDocInfo.XValues.get_ItemExists("DocumentAddedToNewSamples"))
            {
                _newSamplesManager.AddClassificationSample(xDocInfo.XDocument, processingResult);
                xDocInfo.XValues.Set("DocumentAddedToNewSamples", "1");
            }
            // A document already used by the classification learner is not fed to it again, but
            // its sample is still added above if it is missing.
            if (xDocInfo.XValues.get_ItemExists("DocumentUsedForClassificationOnlineLearning"))
            {
                return ProcessResult.Ignore;
            }
            // Example: with dynamic classifiers active, a highest OL-path generation of 3 against
            // a project Generation of 3 runs the learner; 4 against 3 skips it and returns Ok for
            // the sample added above.
            if ((_project.ClassificationOnlineLearning.IsUseDynamicClassifiersInServerActive() &&
                _project.ClassificationOnlineLearning.GetHighestGenerationFromOLPath() <= _project.ClassificationOnlineLearning.Generation))
            {
                LogAction(LogLevels.logINFO, "OnlineLearningManager.ExecuteClassificationOnlineLearning", "Before");
                var processResult = ClassificationOnlineLearning.ProcessDoc(xDocInfo);
                LogAction(LogLevels.logINFO, "OnlineLearningManager.ExecuteClassificationOnlineLearning", "After");
                return processResult;

            }
            return ProcessResult.Ok;
        }


        /// <summary>
        /// An Ok from any one of the four inputs makes the document Ok; every other combination
        /// becomes Ignore. Example: Neptune Ignore, extraction Ignore, classification Ok and
        /// generic Ignore give Ok.
        /// </summary>
        internal ProcessResult AnalyzeProcessResult(
            ProcessResult extractionProcessResult,
            ProcessResult processNeptuneResult,
            ProcessResult classificationProcessResult,
            ProcessResult genericProcessResult)
        {
            if (genericProcessResult == ProcessResult.Ok ||
                extractionProcessResult == ProcessResult.Ok ||
                processNeptuneResult == ProcessResult.Ok ||
                classificationProcessResult == ProcessResult.Ok)
            {
                return ProcessResult.Ok;
            }
            return ProcessResult.Ignore;
        }

        /// <summary>
        /// Shared by InitBatch, DeinitBatch and Dispose, so it also runs when no batch is active
        /// and can run more than once per batch.
        /// </summary>
        private void ResetLockFiles()
        {
            LogAction(LogLevels.logINFO, "OnlineLearningManager.ResetLockFiles", "Releasing lock files");
            _neptunOnlineLearning.ReleaseLockFiles();
            _dskbOnlineLearning.ReleaseLockFiles();
            ClassificationOnlineLearning.ReleaseLocks();
        }

        private void LogAction(LogLevels logType, string functionName, string strError)
        {
            // When nothing is subscribed, the message is dropped.
            if (Log != null)
                Log(logType, functionName, strError);
        }

        private void SaveXFolderAction()
        {
            if (SaveXFolderEvent != null)
                SaveXFolderEvent();

        }
    }
}
