/*
 * Runs online learning for separation page classifiers when integrated TDS is used. InitBatch
 * stores the project, ProcessDoc accepts documents that qualify for TDS training, and DeinitBatch
 * trains the TDS page classifiers from a shared lazy training set and saves them. The project
 * field links these calls, so InitBatch must come first, and every DeinitBatch exit clears it. The
 * trainer and persister report through static events, which are attached only while each call runs
 * and forwarded to LogEvent. Saving happens under the classifier lock.
 */
using System;
using System.Reflection;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using static Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.ClassificationOnlineLearning;
using static Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Separation.SeparationTrainer;
using static Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Separation.TdsPageClassifierPersister;
using Galtarix.Transformation.Shared;
using Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Content;
using Galtarix.Mailroom.Logger;
using Galtarix.Cascade.Extensions;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Separation
{
    using MailroomLogger = Galtarix.Mailroom.Logger;

    /// <summary>
    /// Class represents online learning for content separation in TDS (integrated TDS)
    /// </summary>
    class SeparationOnlineLearning : IClassificationOnlineLearning
    {
        public event System.Action<LogLevels, string, string> LogEvent;
        public event System.Action SaveXFolderEvent;

        #region Fields

        private readonly MinimumCollectedDocumentCounter _minimumCollectedDocumentCounter;

        /// <summary>
        /// Set by InitBatch and cleared on each DeinitBatch return; it is also read by the locker's
        /// filename callback.
        /// </summary>
        private CscProject _project;

        private readonly ClassifierLocker _classifierLocker;

        /// <summary>
        /// Given to SeparationTrainer, which reads its Value, so the set is created there at the
        /// latest.
        /// </summary>
        private readonly Lazy<CscTrainingSet> _trainingSet;

        #endregion

        #region Constructor
        public SeparationOnlineLearning(TerminateWaitingSignal terminateWaitingSignal, MinimumCollectedDocumentCounter minimumCollectedDocumentCounter, Lazy<CscTrainingSet> trainingSet)
        {
            this._minimumCollectedDocumentCounter = minimumCollectedDocumentCounter;
            // The lambda reads _project at lock time and yields the TDS page classifier file names
            // of the current project.
            this._classifierLocker = new ClassifierLocker(terminateWaitingSignal, () => _project.GetTdsPageClassifierFilenames());
            this._trainingSet = trainingSet;
        }
        #endregion
        #region Template mathods implementation

        /// <summary>
        /// All three conditions must hold: ADS enabled, integrated TDS in use and content
        /// classification not set to oclNone. For example, a project with TDS on but content
        /// classification oclNone is inactive.
        /// </summary>
        public static bool IsActive(CscProject project)
        {
            return project.ADSEnabled && project.UseIntegratedTDS &&
                project.ContentClassificationType != CscContentClassificationType.oclNone;
        }

        public void InitBatch(CscProject project)
        {
            _project = project;
        }

        public ProcessResult ProcessDoc(CscXDocInfo xDocInfo)
        {
            // Throws NullReferenceException if InitBatch has not set a project.
            if (IsActive(_project) == false)
            {
                return ProcessResult.Ignore;
            }

            // Ok marks the document as accepted; nothing is stored per document.
            if (xDocInfo.IsTrainableForTdsClassifiers(_project))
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

            RaiseLogEvent(MailroomLogger.LogLevels.DEBUG, "SeparationOnlineLearning.DeinitBatch", "START DeInit Batch");

            //do online learning
            TrainingAction trainingAction = TrainClassifiers(_project, _minimumCollectedDocumentCounter);

            // TrainClassifiers returns only Train or Error here, so this branch returns false.
            if (trainingAction != TrainingAction.Train)
            {
                // Do not send the log event because the log event is sent in TrainClassifiers in case of an error
                _project = null;
                RaiseLogEvent(MailroomLogger.LogLevels.DEBUG, "SeparationOnlineLearning.DeinitBatch", "END   DeInit Batch");
                return trainingAction == TrainingAction.Stop;
            }

            //save classifiers
            bool saveClassifiersResult = SaveClassifiers();
            _project = null;
            RaiseLogEvent(MailroomLogger.LogLevels.DEBUG, "SeparationOnlineLearning.DeinitBatch", "END   DeInit Batch");
            return saveClassifiersResult;
        }

        /// <summary>
        /// Success is judged by whether Train throws, not by its Boolean result. The static event
        /// is detached in finally, so no handler stays attached after an exception.
        /// </summary>
        private TrainingAction TrainClassifiers(ICscProject cscProject, MinimumCollectedDocumentCounter counter)
        {
            try
            {
                SeparationTrainer.LogEvent += RaiseLogEvent;
                Train(cscProject, _trainingSet);
            }
            catch (Exception e)
            {
                var message = string.Format(SeparationOnlineLearning_lng.LogSeparationTrainingFailed, e.Message);
                RaiseLogEvent(LogLevels.ERROR, MethodBase.GetCurrentMethod().Name, message);
                return TrainingAction.Error;
            }
            finally
            {
                SeparationTrainer.LogEvent -= RaiseLogEvent;
            }

            return TrainingAction.Train;
        }

        private bool SaveClassifiers()
        {
            try
            {
                // The lock is requested inside try, so finally releases it even if the request or
                // Save throws.
                _classifierLocker.RequestLock();
                TdsPageClassifierPersister.LogEvent += RaiseLogEvent;
                // The persister's result is passed on; an exception also reports failure.
                return Save(_project);
            }
            catch (Exception e)
            {
                var message = SeparationOnlineLearning_lng.LogTdsPageClassifiersNotSaved + ": " + e.Message;
                RaiseLogEvent(LogLevels.ERROR, MethodBase.GetCurrentMethod().Name, message);
                return false;
            }
            finally
            {
                TdsPageClassifierPersister.LogEvent -= RaiseLogEvent;
                _classifierLocker.ReleaseLock();
            }
        }

        private void RaiseLogEvent(LogLevels logType, string functionName, string message)
        {
            LogEvent?.Invoke(logType, functionName, message);
        }

        /// <summary>
        /// Releases the classifier lock independently of DeinitBatch.
        /// </summary>
        public void ReleaseLocks()
        {
            _classifierLocker.ReleaseLock();
        }

        #endregion
    }
}
