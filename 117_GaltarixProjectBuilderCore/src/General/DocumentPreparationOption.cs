namespace Galtarix.ProjectBuilder.Core.General
{
    /// <summary>
    /// How the documents of a set are prepared for classification training
    /// (IDocumentSetViewModel.PrepareDocumentSetForClassificationTraining).
    /// </summary>
    public enum DocumentPreparationOption
    {
    }
}
