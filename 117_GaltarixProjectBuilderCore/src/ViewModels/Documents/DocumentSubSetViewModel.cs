namespace Galtarix.ProjectBuilder.Core.ViewModels.Documents
{
    using Galtarix.ProjectBuilder.Core.ViewModels.Base;
    using Galtarix.ProjectBuilder.Core.ViewModels.Documents.Interfaces;

    /// <summary>
    /// The view model of one subset of a document set: the data context of the document lists.
    /// </summary>
    public class DocumentSubSetViewModel : ViewModelBase
    {
        public DocumentSubSetViewModel(IDocumentSetViewModel parentDocumentSetVm)
        {
            ParentDocumentSetVm = parentDocumentSetVm;
        }

        public IDocumentSetViewModel ParentDocumentSetVm { get; }
    }
}
