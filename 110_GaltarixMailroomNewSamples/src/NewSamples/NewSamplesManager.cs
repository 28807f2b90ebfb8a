/*
 * Manages the new samples store in the project's online learning path, which receives the generic
 * extraction, specific extraction and classification samples of a batch. InitBatch records the
 * project, batch and batch class. Once per online learning path, it converts an older MDB sample
 * database and recreates the store if its format is not current. The Add methods export a sample
 * and count it in the caller's OnlineLearningProcessingResult. Specific extraction and
 * classification samples stop being added once the project's maximum is reached. These methods
 * read the project, so they belong between InitBatch and DeinitBatch.
 */
using System.Linq;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Mailroom.ClientLogic.NewSamples;
using Galtarix.Mailroom.Logger;
using Galtarix.Transformation.Shared;
using Galtarix.Transformation.Training;
using Galtarix.Mailroom.NewSamples.DatabaseConversion;

namespace Galtarix.Mailroom.NewSamples.NewSamples
{
    public class NewSamplesManager : INewSamplesManager
    {
        private string _batchName;
        private string _batchClassName;
        private CscProject _project;
        /// <summary>
        /// True until the format of the current online learning path has been checked; it is set
        /// again whenever the path changes.
        /// </summary>
        private bool _checkNewSamplesFormat = true;
        /// <summary>
        /// The online learning path of the previous InitBatch, kept to detect a change of path
        /// between batches.
        /// </summary>
        private string _olPath;

        public event LogEventHandler LogEvent;

        internal INewSamplesDocSet NewSamples { get; set; }

        public NewSamplesManager(TerminateWaitingSignal terminateWaitingSignal)
        {
            NewSamples = new NewSamplesDocSet(terminateWaitingSignal);
        }

        public void InitBatch(CscProject project, string batchName, string batchClassName)
        {
            _project = project;
            // The first batch leaves _olPath empty and skips this. Later, a different path
            // discards the cached samples and forces a new format check. The ordinal comparison
            // treats paths that differ only in case as different.
            if (!string.IsNullOrEmpty(_olPath) && string.CompareOrdinal(_olPath, _project.OLPath) != 0)
            {
                NewSamples.Clear();
                _checkNewSamplesFormat = true;
            }
            _olPath = _project.OLPath;
            _batchClassName = batchClassName;
            _batchName = batchName;

            // On the same path as before, the conversion and the format check are skipped.
            if (!_checkNewSamplesFormat)
            {
                return;
            }

            var mdbConversion = new MdbSamplesDatabaseConversion(new TerminateWaitingSignal());
            mdbConversion.ConvertMDB(_project, false);

            // A store that is not current is created and then cleared, so it starts empty.
            if (!IsNewSamplesFormatCurrent(_project.OLPath))
            {
                NewSamples.Create(_project.OLPath);
                NewSamples.Clear();
            }
            _checkNewSamplesFormat = false;
        }

        public void DeinitBatch()
        {
            // With the project cleared, the Add and count methods cannot run until the next
            // InitBatch.
            _project = null;
        }

        public void AddGenericExtractionSample(CscXDocument xDocument, OnlineLearningInfoDto onlineLearningInfoDto, OnlineLearningProcessingResult processingResult)
        {
            RaiseLogEvent(LogLevels.logDEBUG, "NewSamplesManager.AddGenericExtractionSample", "Before");
            // Generic samples are exported without any limit check.
            NewSamples.ExportGenericSample(xDocument, _project, _batchClassName, _batchName, onlineLearningInfoDto);
            ++processingResult.GenericCount;
            RaiseLogEvent(LogLevels.logDEBUG, "NewSamplesManager.AddGenericExtractionSample", "After");
        }

        public void AddSpecificExtractionSample(CscXDocument xDocument, string className, OnlineLearningInfoDto onlineLearningInfoDto, OnlineLearningProcessingResult processingResult)
        {
            RaiseLogEvent(LogLevels.logDEBUG, "NewSamplesManager.AddSpecificExtractionSample", "Before");
            // Example: an OLMaxDocCount of 100 with 100 specific samples stored leaves 0, so the
            // sample is skipped and SpecificExtractionCount is not incremented.
            if (IsExtractionDocumentCountReached())
            {
                RaiseLogEvent(LogLevels.logDEBUG, "NewSamplesManager.AddSpecificExtractionSample", "Limit Reached");
            }
            else
            {
                NewSamples.ExportSpecificSample(xDocument, _project, className, _batchClassName, _batchName, onlineLearningInfoDto);
                ++processingResult.SpecificExtractionCount;
            }
            RaiseLogEvent(LogLevels.logDEBUG, "NewSamplesManager.AddSpecificExtractionSample", "After");
        }

        public void AddClassificationSample(CscXDocument xDocument, OnlineLearningProcessingResult processingResult)
        {
            RaiseLogEvent(LogLevels.logDEBUG, "NewSamplesManager.AddClassifictionSample", "Before");
            if (IsClassificationDocumentCountReached())
            {
                RaiseLogEvent(LogLevels.logDEBUG, "NewSamplesManager.AddClassificationSample", "Limit Reached");
            }
            else
            {
                NewSamples.ExportClassificationSample(xDocument, _project, _batchClassName, _batchName);
                ++processingResult.ClassificationCount;
            }
            RaiseLogEvent(LogLevels.logDEBUG, "NewSamplesManager.AddClassifictionSample", "After");
        }

        public bool IsExtractionDocumentCountReached()
        {
            // The <= 0 test also covers a negative remainder, which arises when more samples are
            // stored than the current maximum allows.
            return GetRemainingAllowedDocumentsForExtraction() <= 0;
        }

        public bool IsClassificationDocumentCountReached()
        {
            return GetRemainingAllowedDocumentsForClassification() <= 0;
        }

        public int GetRemainingAllowedDocumentsForClassification()
        {
            // Classification uses the online learning MaxDocCount and extraction uses the
            // project's OLMaxDocCount. Both count the samples stored in the whole online learning
            // path, not just this batch's.
            return _project.ClassificationOnlineLearning.MaxDocCount - NewSamples.CountAllClassificationSamples(_project.OLPath);
        }

        public int GetRemainingAllowedDocumentsForExtraction()
        {
            return _project.OLMaxDocCount - NewSamples.CountAllSpecificSamples(_project.OLPath);
        }

        private void RaiseLogEvent(LogLevels logType, string functionName, string message)
        {
            if (LogEvent != null)
            {
                LogEvent.Invoke(logType, functionName, message);
            }
        }

        public delegate void LogEventHandler(LogLevels logType, string functionName, string message);

        /// <summary>
        /// The format is current when the SQLite backend file exists in the path and the document
        /// set lists all of ClassificationSamples, GenericExtractionSamples and
        /// SpecificExtractionSamples. A missing file returns false before the subsets are read.
        /// </summary>
        public static bool IsNewSamplesFormatCurrent(string olPath)
        {
            if (!System.IO.File.Exists(System.IO.Path.Combine(olPath, Galtarix.Transformation.Constants.BackendSQLiteFilename)))
            {
                return false;
            }

            var names = Galtarix.Transformation.RuntimeDocumentSet.GetDocumentSubSetNames(olPath).ToList();
            var containsAll = names.Contains("ClassificationSamples");
            containsAll &= names.Contains("GenericExtractionSamples");
            containsAll &= names.Contains("SpecificExtractionSamples");
            return containsAll;
        }
    }
}
