/*
 * Combines a content learner and a separation learner that share one collected-document counter
 * and one lazily built training set. InitBatch must run before ProcessDoc and DeinitBatch, because
 * both use the project and learners it sets. ProcessDoc offers each document to both learners;
 * unless both ignore it, it writes the document's training texts to its class folder and saves the
 * incremented counter. DeinitBatch lets the count carry over to the next batch until it reaches
 * the minimum or training is forced, then has both learners finish and resets the count.
 */
using System;
using System.IO;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Mailroom.Logger;
using Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Separation;
using Galtarix.Transformation.Shared;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Content
{
    /// <summary>
    /// Content and separation (TDS page) classifier online learning of a batch over one training set: the texts of
    /// the documents that either learner takes are collected in the generation's classification training folder
    /// (one folder per class ID), and once the project's minimum of collected documents is reached (or training is
    /// forced) both learners train on the training set made from that folder and save their classifiers.
    /// </summary>
    class ContentClassificationOnlineLearningExecutionContext : IClassificationOnlineLearning
    {
        /// <summary>
        /// The subfolder of the generation path that CreateTrainingSet scans for class folders.
        /// </summary>
        private const string TrainingFolderName = "ClassificationTraining";
        /// <summary>
        /// Stored directly in the generation path. The count therefore persists across batches
        /// until DeinitBatch resets it.
        /// </summary>
        private const string CounterFilename = "CollectedDocuments.txt";

        public event Action<LogLevels, string, string> LogEvent;
        public event Action SaveXFolderEvent;

        private readonly TerminateWaitingSignal _terminateWaitingSignal;
        /// <summary>
        /// One counter object is passed to both learners and updated here. Its Count decides in
        /// DeinitBatch whether training runs.
        /// </summary>
        private readonly MinimumCollectedDocumentCounter _minimumCollectedDocumentCounter = new MinimumCollectedDocumentCounter();
        private IClassificationOnlineLearning _contentClassificationOnlineLearning;
        private IClassificationOnlineLearning _separationOnlineLearning;
        private CscProject _project;

        public ContentClassificationOnlineLearningExecutionContext(TerminateWaitingSignal terminateWaitingSignal)
        {
            _terminateWaitingSignal = terminateWaitingSignal;
        }

        /// <summary>
        /// Path.Combine joins OLPath and the generation path. For example, "C:\OL" and "Gen1" give
        /// "C:\OL\Gen1"; a rooted GenerationPath replaces OLPath.
        /// </summary>
        private static string GetGenerationPath(ICscProject project)
        {
            return Path.Combine(project.OLPath, project.ClassificationOnlineLearning.GenerationPath);
        }

        public static string GetCounterFilename(ICscProject project)
        {
            return Path.Combine(GetGenerationPath(project), CounterFilename);
        }

        public void InitBatch(CscProject project)
        {
            _project = project;
            // Loaded first, so the count saved by earlier batches is in place before any document
            // is processed.
            _minimumCollectedDocumentCounter.Load(GetCounterFilename(project));
            // Lazy defers scanning the training folder until a learner first reads Value. Both
            // learners get this same instance, so the folder is scanned once.
            var trainingSet = new Lazy<CscTrainingSet>(() => CreateTrainingSet(project));
            _contentClassificationOnlineLearning = new ContentClassificationOnlineLearning(_terminateWaitingSignal, _minimumCollectedDocumentCounter, trainingSet);
            _separationOnlineLearning = new SeparationOnlineLearning(_terminateWaitingSignal, _minimumCollectedDocumentCounter, trainingSet);
            // Subscribed before the learners' InitBatch calls, so anything they log while
            // initializing already reaches LogEvent.
            _contentClassificationOnlineLearning.LogEvent += RaiseLogEvent;
            _separationOnlineLearning.LogEvent += RaiseLogEvent;
            _contentClassificationOnlineLearning.InitBatch(project);
            _separationOnlineLearning.InitBatch(project);
        }

        public ProcessResult ProcessDoc(CscXDocInfo xDocInfo)
        {
            // Both learners are always called, even when the first ignores the document, so each
            // makes its own decision.
            var contentResult = _contentClassificationOnlineLearning.ProcessDoc(xDocInfo);
            var separationResult = _separationOnlineLearning.ProcessDoc(xDocInfo);
            if (contentResult == ProcessResult.Ignore && separationResult == ProcessResult.Ignore)
            {
                return ProcessResult.Ignore;
            }

            var classPath = Path.Combine(_project.OLPath, _project.GetCurrentGenerationCTSClassPath(xDocInfo.ExtractionClass));
            // Does nothing when the folder already exists.
            Directory.CreateDirectory(classPath);
            var texts = xDocInfo.XDocument.GetTrainingsText(_project.ContentTrainingType, _project.ADSEnabled, _project.UseIntegratedTDS);
            // The file is named after the document's file name without its extension. A second
            // document with the same base name in the same class overwrites the earlier file, and
            // the counter still rises by one.
            File.WriteAllLines(Path.Combine(classPath, Path.GetFileNameWithoutExtension(xDocInfo.FileName) + ".txt"), texts);
            _minimumCollectedDocumentCounter.Count++;
            // Saved after every collected document, so the count survives a stop in the middle of
            // a batch.
            _minimumCollectedDocumentCounter.Save(GetCounterFilename(_project));
            return ProcessResult.Ok;
        }

        public bool DeinitBatch(bool forceContentClassifierTraining)
        {
            // For example, with a minimum of 50 and 30 documents collected, this returns true
            // without training, and the counter keeps 30 for the next batch.
            if (!forceContentClassifierTraining && _minimumCollectedDocumentCounter.Count < _project.ClassificationOnlineLearning.MinNumberCollectedDocs)
            {
                return true;
            }

            // The & operator still calls the separation learner when the content learner returns
            // false. The result is true only if both return true.
            var result = _contentClassificationOnlineLearning.DeinitBatch(forceContentClassifierTraining);
            result &= _separationOnlineLearning.DeinitBatch(forceContentClassifierTraining);
            // Reset after the attempt whatever its result, so counting starts from zero again.
            _minimumCollectedDocumentCounter.Count = 0;
            _minimumCollectedDocumentCounter.Save(GetCounterFilename(_project));
            return result;
        }

        /// <summary>
        /// A training document for each text collected in the generation's class folders.
        /// </summary>
        private static CscTrainingSet CreateTrainingSet(ICscProject project)
        {
            CscTrainingSet trainingSet = new CscTrainingSetClass();
            var trainingPath = Path.Combine(GetGenerationPath(project), TrainingFolderName);
            // With no training folder yet, the learners get an empty training set.
            if (!Directory.Exists(trainingPath))
            {
                return trainingSet;
            }

            foreach (var classPath in Directory.GetDirectories(trainingPath))
            {
                int classId;
                // Only folders named by an integer count; "12" gives class 12, while "misc" is
                // skipped.
                if (!int.TryParse(Path.GetFileName(classPath), out classId))
                {
                    continue;
                }

                foreach (var textFile in Directory.GetFiles(classPath, "*.txt"))
                {
                    CscTrainingDocument document = new CscTrainingDocumentClass();
                    document.ClassID = classId;
                    // Each text file becomes a one-page training document of the folder's class.
                    document.AddPage(string.Empty, textFile, 0);
                    trainingSet.AddDocument(document);
                }
            }

            return trainingSet;
        }

        public void ReleaseLocks()
        {
            // The null checks allow this to run before InitBatch has created the learners.
            _contentClassificationOnlineLearning?.ReleaseLocks();
            _separationOnlineLearning?.ReleaseLocks();
        }

        private void RaiseLogEvent(LogLevels logType, string functionName, string message)
        {
            // Forwards both learners' messages under this object's event. With no subscriber they
            // are dropped.
            LogEvent?.Invoke(logType, functionName, message);
        }
    }
}
