/*
 * Collects layout training data document by document and incrementally trains the top-level layout
 * classifier at batch end. InitBatch stores the project, caches whether layout classification is
 * enabled and empties the collected list. ProcessDoc appends one entry per trainable document,
 * holding its class ID and page locations. DeinitBatch takes a write lock, reloads the
 * classifiers, trains from the list, clears it and saves. Every DeinitBatch exit nulls the
 * project, and after training the write lock is released on both the failure and the success path.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using static Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.ClassificationOnlineLearning;
using static Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Layout.LayoutClassifierPersister;
using static Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Layout.LayoutClassifierTrainer;
using Galtarix.Transformation.Shared;
using Galtarix.Mailroom.Logger;
using Galtarix.Cascade.Extensions;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Layout
{
    using MailroomLogger = Galtarix.Mailroom.Logger;

    public class LayoutClassificationOnlineLearning : IClassificationOnlineLearning
    {
        public event System.Action<LogLevels, string, string> LogEvent;
        public event System.Action SaveXFolderEvent;

        #region Fields

        private CscProject _project;

        /// <summary>
        /// The filename callback reads _project at lock time, so requesting a lock needs a batch
        /// initialised by InitBatch.
        /// </summary>
        internal readonly ClassifierLocker ClassifierLocker;

        /// <summary>
        /// Computed once in InitBatch, so ProcessDoc and DeinitBatch do not recheck the project
        /// setting on each call.
        /// </summary>
        private bool _topLevelLayoutClassiferIsActive;

        /// <summary>
        /// Holds one entry per document accepted in the current batch. It is cleared by InitBatch
        /// and again right after training, whatever the training result.
        /// </summary>
        internal List<LayoutTrainingInformation> LayoutTrainingInformations { get; private set; }

        #endregion

        #region Constructor
        public LayoutClassificationOnlineLearning(TerminateWaitingSignal terminateWaitingSignal)
        {
            this.ClassifierLocker = new ClassifierLocker(terminateWaitingSignal, () => _project.GetLayoutClassifierFilenames());
            LayoutTrainingInformations = new List<LayoutTrainingInformation>();
        }
        #endregion
        #region Template mathods implementation

        public void InitBatch(CscProject project)
        {
            _project = project;
            _topLevelLayoutClassiferIsActive = project.LayoutClassificationType != CscLayoutClassificatonType.oclltNone;
            LayoutTrainingInformations.Clear();
        }

        public ProcessResult ProcessDoc(CscXDocInfo xDocInfo)
        {
            if (_topLevelLayoutClassiferIsActive == false)
            {
                return ProcessResult.Ignore;
            }

            if (xDocInfo.IsTrainableForLayoutClassifier(_project) == false)
            {
                return ProcessResult.Ignore;
            }

            var documentPages = new List<PageData>();
            // Pages are read by zero-based index from 0 to Count - 1; for a three-page document,
            // ItemByIndex is called with 0, 1 and 2.
            for (int i = 0; i < xDocInfo.XDocument.CDoc.Pages.Count; i++)
            {
                var page = xDocInfo.XDocument.CDoc.Pages.ItemByIndex(i);
                documentPages.Add(new PageData() { ImageFilePath = page.SourceFileName, IndexInFile = page.PageIndexInSourceFile });
                // Only the path and index are copied into PageData, so the COM page wrapper is
                // released right away.
                Marshal.ReleaseComObject(page);
            }

            // The class ID comes from looking up the document's extraction class name in the
            // project.
            LayoutTrainingInformation layoutTrainingInformation = new LayoutTrainingInformation()
            {
                ClassId = _project.get_ClassByName(xDocInfo.ExtractionClass).ClassID,
                Pages = documentPages
            };

            LayoutTrainingInformations.Add(layoutTrainingInformation);

            return ProcessResult.Ok;
        }

        public bool DeinitBatch(bool forceContentClassifierTraining)
        {
            if (_topLevelLayoutClassiferIsActive == false)
            {
                _project = null;
                return true;
            }

            // With nothing collected, no lock is taken and no training or save happens; the batch
            // still counts as successful.
            if (LayoutTrainingInformations.Any() == false)
            {
                _project = null;
                return true;
            }

            RaiseLogEvent(MailroomLogger.LogLevels.DEBUG, "LayoutClassificationOnlineLearning.DeinitBatch", "START DeInit Batch");

            // Write lock
            ClassifierLocker.RequestLock(ClassifierLocker.LockType.Write);

            // Runs while the write lock is held and reloads the classifiers with oclLocateInTmp
            // before they are trained.
            _project.RefreshClassifiers(CscClassifierLoadLocation.oclLocateInTmp);

            //do online learning
            TrainingAction trainingResult = TrainClassifier(_project, LayoutTrainingInformations);
            //free list
            LayoutTrainingInformations.Clear();
            // TrainClassifier returns only Train or Error, so this path returns false after
            // releasing the write lock.
            if (trainingResult != TrainingAction.Train)
            {
                // Do not send the log event because the log event is sent in TrainClassifiers in case of an error
                _project = null;
                this.ClassifierLocker.ReleaseLock(ClassifierLocker.LockType.Write);
                RaiseLogEvent(MailroomLogger.LogLevels.DEBUG, "LayoutClassificationOnlineLearning.DeinitBatch", "END   DeInit Batch");
                return trainingResult == TrainingAction.Stop;
            }

            //save classifiers
            bool saveClassifiersResult = SaveClassifiers();
            // Order matters here: SaveClassifiers takes and releases a read lock while the write
            // lock from above is still held, and only then is the write lock released.
            _project = null;
            // Release write lock
            this.ClassifierLocker.ReleaseLock(ClassifierLocker.LockType.Write);
            RaiseLogEvent(MailroomLogger.LogLevels.DEBUG, "LayoutClassificationOnlineLearning.DeinitBatch", "END   DeInit Batch");
            return saveClassifiersResult;
        }

        /// <summary>
        /// The static trainer event is attached only while Train runs, and finally detaches it
        /// whether training succeeds or throws. Exceptions are logged and turned into Error.
        /// </summary>
        private TrainingAction TrainClassifier(ICscProject cscProject, IEnumerable<LayoutTrainingInformation> layoutTrainingInformations)
        {
            try
            {
                LayoutClassifierTrainer.LogEvent += RaiseLogEvent;
                Train(cscProject, layoutTrainingInformations);
            }
            catch (Exception e)
            {
                var message = string.Format(LayoutClassificationOnlineLearning_lng.LogLayoutTrainingFailed, e.Message);
                RaiseLogEvent(LogLevels.ERROR, MethodBase.GetCurrentMethod().Name, message);
                return TrainingAction.Error;
            }
            finally
            {
                LayoutClassifierTrainer.LogEvent -= RaiseLogEvent;
            }

            return TrainingAction.Train;
        }

        private bool SaveClassifiers()
        {
            try
            {
                // Requested inside try, so finally releases the read lock even if Save throws.
                ClassifierLocker.RequestLock(ClassifierLocker.LockType.Read);
                LayoutClassifierPersister.LogEvent += RaiseLogEvent;
                return Save(_project);
            }
            catch (Exception e)
            {
                var message = LayoutClassificationOnlineLearning_lng.LogLayoutClassifierNotSaved + ": " + e.Message;
                RaiseLogEvent(LogLevels.ERROR, MethodBase.GetCurrentMethod().Name, message);
                return false;
            }
            finally
            {
                LayoutClassifierPersister.LogEvent -= RaiseLogEvent;
                this.ClassifierLocker.ReleaseLock(ClassifierLocker.LockType.Read);
            }
        }

        private void RaiseLogEvent(LogLevels logType, string functionName, string message)
        {
            if (LogEvent != null)
            {
                LogEvent(logType, functionName, message);
            }
        }

        /// <summary>
        /// Calls the parameterless ReleaseLock overload, unlike the typed releases used in
        /// DeinitBatch.
        /// </summary>
        public void ReleaseLocks()
        {
            this.ClassifierLocker.ReleaseLock();
        }

        #endregion
    }
}
