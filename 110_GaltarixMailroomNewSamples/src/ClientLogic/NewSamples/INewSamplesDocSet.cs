/*
 * Declares the store for a folder's new samples. The three export methods write a document as a
 * generic extraction, class-specific extraction or classification sample, tagged with its batch
 * class and batch name; the two count methods take their own online-learning path instead of the
 * one given to Create.
 */
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Mailroom.ClientLogic.NewSamples
{
    /// <summary>
    /// The new-samples store of an online-learning folder: generic, specific and classification samples.
    /// </summary>
    public interface INewSamplesDocSet
    {
        void Create(string path);

        void Clear();

        void Close();

        void ExportGenericSample(CscXDocument xDoc, CscProject cscProject, string batchClassname, string batchName, OnlineLearningInfoDto onlineLearningInfoDto);

        void ExportSpecificSample(CscXDocument xDoc, CscProject cscProject, string className, string batchClassname, string batchName, OnlineLearningInfoDto onlineLearningInfoDto);

        void ExportClassificationSample(CscXDocument xDoc, CscProject cscProject, string batchClassname, string batchName);

        int CountAllSpecificSamples(string olPath);

        int CountAllClassificationSamples(string olPath);
    }
}
