namespace Galtarix.ProjectBuilder.Core.ViewModels.Documents
{
    using Galtarix.ProjectBuilder.Core.ViewModels.Base;
    using Galtarix.ProjectBuilder.Core.ViewModels.Documents.Interfaces;

    /// <summary>
    /// The view model of one subset of a document set: the data context of the document lists.
    /// </summary>
    public class DocumentSubSetViewModel : ViewModelBase
    {
        /// <summary>The icon that a subset shows in the set list: whether it is the default subset and whether it is left out of training.</summary>
        public enum SubSetIconType
        {
            none,
            Normal,
            TuningAndDefaultSampleSet,
            DefaultAndTuningExcluded,
            TuningExcluded
        }

        public DocumentSubSetViewModel(IDocumentSetViewModel parentDocumentSetVm)
        {
            ParentDocumentSetVm = parentDocumentSetVm;
        }

        public IDocumentSetViewModel ParentDocumentSetVm { get; }

        /// <summary>The subset of the document set that this view model shows.</summary>
        public Galtarix.Transformation.Interfaces.IDocumentSubSet DocumentSubSet { get; set; }

        /// <summary>The name of the subset shown.</summary>
        public string Name => DocumentSubSet?.Name;

        /// <summary>True once the subset's documents are loaded.</summary>
        public bool IsLoaded { get; set; }
    }
}
