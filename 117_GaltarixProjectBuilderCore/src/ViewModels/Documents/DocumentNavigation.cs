namespace Galtarix.ProjectBuilder.Core.ViewModels.Documents
{
    /// <summary>
    /// Moving through the documents and pages of a subset (IDocumentSubSetViewModel.Navigation).
    /// </summary>
    public class DocumentNavigation
    {
    }
}
