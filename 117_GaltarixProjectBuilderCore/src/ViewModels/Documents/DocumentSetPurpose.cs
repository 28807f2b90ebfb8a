namespace Galtarix.ProjectBuilder.Core.ViewModels.Documents
{
    /// <summary>
    /// What a document set is used for in the designer.
    /// </summary>
    public enum DocumentSetPurpose
    {
        Standard,
        MainDocumentSet,
        ClassificationTraining,
        ExtractionTraining,
        Selection,
        Benchmark,
        NewSamples
    }
}
