using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Mailroom.NewSamples;
using Galtarix.Mailroom.NewSamples.NewSamples;

namespace Galtarix.Mailroom.ClientLogic.NewSamples
{
    /// <summary>
    /// Collects the new samples of a batch within the project's limits (the store on disk, or the counts that the
    /// server keeps).
    /// </summary>
    public interface INewSamplesManager
    {
        event NewSamplesManager.LogEventHandler LogEvent;

        void InitBatch(CscProject project, string batchName, string batchClassName);

        void DeinitBatch();

        void AddGenericExtractionSample(CscXDocument xDocument, OnlineLearningInfoDto onlineLearningInfoDto, OnlineLearningProcessingResult processingResult);

        void AddSpecificExtractionSample(CscXDocument xDocument, string className, OnlineLearningInfoDto onlineLearningInfoDto, OnlineLearningProcessingResult processingResult);

        void AddClassificationSample(CscXDocument xDocument, OnlineLearningProcessingResult processingResult);

        bool IsExtractionDocumentCountReached();

        bool IsClassificationDocumentCountReached();

        int GetRemainingAllowedDocumentsForClassification();

        int GetRemainingAllowedDocumentsForExtraction();
    }
}
