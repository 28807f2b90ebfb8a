/*
 * Hooks content-classifier online learning into a batch: InitBatch stores the project, ProcessDoc
 * reports for each document whether it qualifies for content training, and DeinitBatch trains from
 * a shared, lazily built training set and then saves the classifiers. The project field links
 * these calls, so InitBatch must come first, and DeinitBatch clears the field on every exit. The
 * trainer and persister log through static events. Those events are attached only while each call
 * runs, and their messages are forwarded to this instance's LogEvent. Saving runs under the
 * classifier lock, which is released in a finally block.
 */
using System;
using System.Reflection;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using static Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.ClassificationOnlineLearning;
using static Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Content.ContentClassifierPersister;
using static Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Content.ContentClassifierTrainer;
using Galtarix.Transformation.Shared;
using Galtarix.Mailroom.Logger;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Content
{
    using MailroomLogger = Galtarix.Mailroom.Logger;
    using Galtarix.Cascade.Extensions;

    /// <summary>
    /// Class represents interactive content classifier training
    /// </summary>
    class ContentClassificationOnlineLearning : IClassificationOnlineLearning
    {
        public event System.Action<LogLevels, string, string> LogEvent;
        public event System.Action SaveXFolderEvent;

        #region Fields

        private readonly MinimumCollectedDocumentCounter _minimumCollectedDocumentCounter;

        /// <summary>
        /// Set by InitBatch and nulled by each return path of DeinitBatch. The locker's filename
        /// callback reads it when the lock is taken, so it must be non-null at that point.
        /// </summary>
        private CscProject _project;

        private readonly ClassifierLocker _classifierLocker;

        /// <summary>
        /// Passed to the trainer as the Lazy wrapper itself, not its value.
        /// </summary>
        private readonly Lazy<CscTrainingSet> _trainingSet;

        #endregion

        #region Constructor
        public ContentClassificationOnlineLearning(TerminateWaitingSignal terminateWaitingSignal, MinimumCollectedDocumentCounter minimumCollectedDocumentCounter, Lazy<CscTrainingSet> trainingSet)
        {
            this._minimumCollectedDocumentCounter = minimumCollectedDocumentCounter;
            // The lambda defers reading _project until the lock is taken. The locker then gets the
            // content classifier file names of the current project rather than the null field
            // present at construction.
            this._classifierLocker = new ClassifierLocker(terminateWaitingSignal, () => _project.GetContentClassifierFilenames());
            this._trainingSet = trainingSet;
        }
        #endregion
        #region Template mathods implementation
        public static bool IsActive(CscProject project)
        {
            return project.ContentClassificationType != CscContentClassificationType.oclNone;
        }

        public void InitBatch(CscProject project)
        {
            _project = project;
        }

        public ProcessResult ProcessDoc(CscXDocInfo xDocInfo)
        {
            // Without a prior InitBatch, _project is null and IsActive throws a
            // NullReferenceException.
            if (IsActive(_project) == false)
            {
                return ProcessResult.Ignore;
            }

            // Returning Ok only classifies the document; nothing is stored here, and training
            // later works from the shared training set.
            if (xDocInfo.IsTrainableForContentClassifier(_project))
            {
                return ProcessResult.Ok;
            }

            return ProcessResult.Ignore;
        }

        public bool DeinitBatch(bool forceContentClassifierTraining)
        {
            if (IsActive(_project) == false)
            {
                _project = null;
                return true;
            }

            RaiseLogEvent(MailroomLogger.LogLevels.DEBUG, "ContentClassificationOnlineLearning.DeinitBatch", "START DeInit Batch");

            //do online learning
            TrainingAction trainingResult = TrainClassifiers(_project, _minimumCollectedDocumentCounter);
  
            // TrainClassifiers here returns only Train or Error, so this branch ends with false;
            // Stop would yield true.
            if (trainingResult != TrainingAction.Train)
            {
                // Do not send the log event because the log event is sent in TrainClassifiers in case of an error
                _project = null;
                RaiseLogEvent(MailroomLogger.LogLevels.DEBUG, "ContentClassificationOnlineLearning.DeinitBatch", "END   DeInit Batch");
                return trainingResult == TrainingAction.Stop;
            }
            //save classifiers
            bool saveClassifiersResult = SaveClassifiers();
            _project = null;
            RaiseLogEvent(MailroomLogger.LogLevels.DEBUG, "ContentClassificationOnlineLearning.DeinitBatch", "END   DeInit Batch");
            return saveClassifiersResult;
        }

        /// <summary>
        /// The static trainer event is attached before Train and removed in finally. Otherwise the
        /// handler would stay attached after a failure, repeat messages in later batches and keep
        /// this instance reachable. An exception is logged and becomes Error; otherwise Train
        /// signals that saving should follow.
        /// </summary>
        private TrainingAction TrainClassifiers(ICscProject cscProject, MinimumCollectedDocumentCounter counter)
        {
            try
            {
                ContentClassifierTrainer.LogEvent += RaiseLogEvent;
                Train(cscProject, _trainingSet);
            }
            catch (Exception e)
            {
                var message = string.Format(ContentClassificationOnlineLearning_lng.LogContentTrainingFailed, e.Message);
                RaiseLogEvent(LogLevels.ERROR, MethodBase.GetCurrentMethod().Name, message);
                return TrainingAction.Error;
            }
            finally
            {
                ContentClassifierTrainer.LogEvent -= RaiseLogEvent;
            }

            return TrainingAction.Train;
        }

        private bool SaveClassifiers()
        {
            try
            {
                // The lock is requested inside try, so finally releases it even if the request
                // itself or Save throws.
                _classifierLocker.RequestLock();
                ContentClassifierPersister.LogEvent += RaiseLogEvent;
                // The persister's result is passed on; an exception also reports failure.
                return Save(_project);
            }
            catch (Exception e)
            {
                var message = ContentClassificationOnlineLearning_lng.LogContentClassifierNotSaved + ": " + e.Message;
                RaiseLogEvent(LogLevels.ERROR, MethodBase.GetCurrentMethod().Name, message);
                return false;
            }
            finally
            {
                ContentClassifierPersister.LogEvent -= RaiseLogEvent;
                _classifierLocker.ReleaseLock();
            }
        }

        private void RaiseLogEvent(LogLevels logType, string functionName, string message)
        {
            LogEvent?.Invoke(logType, functionName, message);
        }

        /// <summary>
        /// Releases the classifier lock from outside the DeinitBatch flow.
        /// </summary>
        public void ReleaseLocks()
        {
            _classifierLocker.ReleaseLock();
        }

        #endregion
    }
}
