/*
 * Declares a service, extending IService, that exposes the document set view models and the
 * selection inside them. That selection is the active set and sub-set, the active document, page
 * and folder, and observable collections of selected documents, pages and folders. Several members
 * share names and types with IDocSetManagementViewModel, which is also reachable through
 * DocSetManagementViewModel.
 */
using System.Collections.ObjectModel;
using Galtarix.ProjectBuilder.Core.ViewModels.Documents.Interfaces;
using Galtarix.Shared.WPF.Services;
using Galtarix.Transformation;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.ProjectBuilder.Core.ViewModels.Documents
{
    public interface IDocSetService : IService
    {
        IDocumentSetViewModel NewSamples { get; }
        ExtractionTrainingDocSetViewModel ExtractionTrainingSet { get; }
        IDocumentSetViewModel ClassificationTrainingSet { get; }
        TableTrainingDocSetViewModel TableTrainingSet { get; }
        IDocumentSetViewModel ActiveDocSetViewModel { get; set; }
        IDocumentSubSetViewModel SelectedDocumentSubSet { get; set; }
        IDocument ActiveDocument { get; set; }
        ObservableCollection<IDocument> SelectedDocuments { get; }
        FolderInfo ActiveFolder { get; set; }
        IPageInfo ActivePage { get; set; }
        ObservableCollection<IPageInfo> SelectedPages { get; }
        ObservableCollection<FolderInfo> SelectedFolders { get; }
        /// <summary>
        /// SelectedGlobalDocId and SelectedDocIndex are get-only, while the active document, page
        /// and folder above are settable.
        /// </summary>
        int SelectedGlobalDocId { get; }
        int SelectedDocIndex { get; }
        void SetSelectionByDocIdAndPageIndex(int selectedDocIndex, int pageIndex);
        void SetSelectionByFolderId(int selectedFolderIndex);
        ObservableCollection<IDocumentSetViewModel> AllDocSetVMs { get; }
        IDocumentSetViewModel Selection { get; }

        IDocSetManagementViewModel DocSetManagementViewModel { get; }
    }
}
