/*
 * Coordinates classification online learning for a batch by forwarding each call to a content
 * learner and a layout learner and combining their results. InitBatch stores the project, and
 * ProcessDoc and DeinitBatch re-check it through CheckProjectConditions, so the expected order is
 * InitBatch, ProcessDoc for each document, then DeinitBatch. A document that either learner
 * accepts is marked in its XValues. It also sets a flag that makes DeinitBatch raise
 * SaveXFolderEvent. Log messages from both learners are routed out through this class's LogEvent.
 */
using System;
using System.Reflection;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Mailroom.Logger;
using Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Content;
using Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Layout;
using Galtarix.Transformation.Shared;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning
{
    public class ClassificationOnlineLearning : IClassificationOnlineLearning
    {
        public const string XVALUE_DOCUMENT_USED = "DocumentUsedForClassificationOnlineLearning";
        public const string XVALUE_DOCUMENT_CLS_NEWSAMPLES_ADDED = "DocumentAddedToNewSamples";
        /// <summary>
        /// Train means proceed. Error means no project is set, and DeinitBatch returns false. Stop
        /// means dynamic classifiers in server are inactive, and DeinitBatch reports success
        /// without training.
        /// </summary>
        public enum TrainingAction
        {
            Train,
            Error,
            Stop
        }

        private IClassificationOnlineLearning _contentClassificationOnlineLearning;
        private IClassificationOnlineLearning _layoutClassificationOnlineLearning;
        private CscProject _project;
        /// <summary>
        /// ProcessDoc sets this once either learner used a document. DeinitBatch reads it to decide
        /// whether to raise SaveXFolderEvent.
        /// </summary>
        private bool _fireSaveXFolderOnDemand;

        /// <summary>
        /// Replacing a learner through these setters does not subscribe LogAction to it, unlike the
        /// constructor, so the replacement's log messages are not forwarded.
        /// </summary>
        public IClassificationOnlineLearning ContentClassificationOnlineLearning
        {
            set { _contentClassificationOnlineLearning = value; }
        }

        public IClassificationOnlineLearning LayoutClassificationOnlineLearning
        {
            set { _layoutClassificationOnlineLearning = value; }
        }

        public event Action<LogLevels, string, string> LogEvent;
        public event Action SaveXFolderEvent;

        /// <summary>
        /// Both learners share the same terminate signal and forward their LogEvent to LogAction.
        /// </summary>
        public ClassificationOnlineLearning(TerminateWaitingSignal terminateWaitingSignal)
        {
            _contentClassificationOnlineLearning = new ContentClassificationOnlineLearningExecutionContext(terminateWaitingSignal);
            _contentClassificationOnlineLearning.LogEvent += LogAction;

            _layoutClassificationOnlineLearning = new LayoutClassificationOnlineLearning(terminateWaitingSignal);
            _layoutClassificationOnlineLearning.LogEvent += LogAction;
        }

        public void InitBatch(CscProject project)
        {
            _project = project;
            // When the conditions are not Train, the learners' InitBatch is skipped, but _project
            // is still stored so that later calls reach the same result.
            if (CheckProjectConditions(_project) != TrainingAction.Train)
            {
                return;
            }

            LogAction(LogLevels.logINFO, MethodBase.GetCurrentMethod().Name, string.Format(ClassificationOnlineLearning_lng.GenerationInfo, project.ClassificationOnlineLearning.Generation));

            _contentClassificationOnlineLearning.InitBatch(project);
            _layoutClassificationOnlineLearning.InitBatch(project);
        }

        public ProcessResult ProcessDoc(CscXDocInfo xDocInfo)
        {
            if (CheckProjectConditions(_project) != TrainingAction.Train)
            {
                return ProcessResult.Ignore;
            }

            // Both learners are always asked, even when the first one accepts, so each can collect
            // the document on its own.
            var contentResult = _contentClassificationOnlineLearning.ProcessDoc(xDocInfo);
            var layoutResult = _layoutClassificationOnlineLearning.ProcessDoc(xDocInfo);
            // The document counts as used when at least one learner did not return Ignore; for
            // example, content Ignore and layout Ok gives Ok.
            if (contentResult == ProcessResult.Ignore && layoutResult == ProcessResult.Ignore)
            {
                return ProcessResult.Ignore;
            }
            MarkDocumentUsedInClassificationOnlineLearning(xDocInfo);
            _fireSaveXFolderOnDemand = true;
            return ProcessResult.Ok;
        }

        public bool DeinitBatch(bool forceContentClassifierTraining)
        {
            // Error returns false and Stop returns true before anything else, so an inactive
            // setting ends the batch as successful without saving or training.
            var checkTrainingCondition = CheckProjectConditions(_project);
            switch (checkTrainingCondition)
            {
                case TrainingAction.Error:
                    return false;
                case TrainingAction.Stop:
                    return true;
            }

            // The save comes before the generation check, so marked documents are persisted even
            // when training is then skipped.
            if (_fireSaveXFolderOnDemand)
            {
                SaveXFolderAction();
            }

            // A newer generation already in the online learning path means this project's
            // classifiers are outdated, so training is skipped and the batch still reports
            // success.
            if (HigherGenerationExistsInOnlineLearningPath(_project))
            {
                return true;
            }

            LogAction(LogLevels.logDEBUG, "ClassificationOnlineLearning.DeinitBatch", "START DeInit Batch");

            var deInitResult = _contentClassificationOnlineLearning.DeinitBatch(forceContentClassifierTraining);
            // Uses & rather than &&, so the layout learner's DeinitBatch runs even when the
            // content learner returned false; the result is true only if both returned true.
            deInitResult &= _layoutClassificationOnlineLearning.DeinitBatch(forceContentClassifierTraining);

            LogAction(LogLevels.logDEBUG, "ClassificationOnlineLearning.DeinitBatch", "END   DeInit Batch");

            return deInitResult;
        }

        public void ReleaseLocks()
        {
            _contentClassificationOnlineLearning.ReleaseLocks();
            _layoutClassificationOnlineLearning.ReleaseLocks();
        }

        /// <summary>
        /// A null project yields Error, which is what ProcessDoc and DeinitBatch see when they run
        /// before InitBatch.
        /// </summary>
        internal TrainingAction CheckProjectConditions(ICscProject cscProject)
        {
            if (cscProject == null)
            {
                return TrainingAction.Error;
            }

            if (!cscProject.ClassificationOnlineLearning.IsUseDynamicClassifiersInServerActive())
            {
                return TrainingAction.Stop;
            }
            return TrainingAction.Train;
        }

        internal bool HigherGenerationExistsInOnlineLearningPath(ICscProject cscProject)
        {
            // Example: a highest generation of 5 in the path against a project generation of 4
            // gives true; equal values give false.
            if (cscProject.ClassificationOnlineLearning.GetHighestGenerationFromOLPath() > cscProject.ClassificationOnlineLearning.Generation)
            {
                LogAction(LogLevels.logINFO, MethodBase.GetCurrentMethod().Name, ClassificationOnlineLearning_lng.LogClassifiersNotTrained);
                return true;
            }
            return false;
        }

        private void LogAction(LogLevels logType, string functionName, string strError)
        {
            if (LogEvent != null)
            {
                LogEvent.Invoke(logType, functionName, strError);
            }
        }
        private void SaveXFolderAction()
        {
            if (SaveXFolderEvent != null)
            {
                SaveXFolderEvent.Invoke();
            }
        }


        /// <summary>
        /// ProcessDoc calls this only when a learner used the document, writing "1" under
        /// XVALUE_DOCUMENT_USED.
        /// </summary>
        public void MarkDocumentUsedInClassificationOnlineLearning(CscXDocInfo xDocInfo)
        {
            xDocInfo.XValues.Set(XVALUE_DOCUMENT_USED, "1");
        }
    }
}
