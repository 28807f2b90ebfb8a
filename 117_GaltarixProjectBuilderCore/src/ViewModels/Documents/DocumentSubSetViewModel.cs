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

        /// <summary>The subset of the document set that this view model shows.</summary>
        public Galtarix.Transformation.Interfaces.IDocumentSubSet DocumentSubSet { get; set; }

        /// <summary>True once the subset's documents are loaded.</summary>
        public bool IsLoaded { get; set; }
    }
}
