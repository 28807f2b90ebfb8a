/*
 * Declares the contract for the view model that manages a project's document sets. It covers the
 * commands the UI binds to, the classification, extraction and table training sets, the new
 * samples set, the active set and the most-recently-used list. Individual sets are reached as
 * IDocumentSetViewModel instances through AllDocSetVMs and ActiveDocSetViewModel. Each of those
 * sets in turn exposes a DocSetManagement property of this type.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Windows.Input;
using Galtarix.ProjectBuilder.Core.General;
using Galtarix.ProjectBuilder.Core.ViewModels.Documents.Interfaces;

namespace Galtarix.ProjectBuilder.Core.ViewModels.Documents
{
    public interface IDocSetManagementViewModel
    {
        /// <summary>
        /// Every command is a get-only ICommand, so bindings can execute it and query CanExecute
        /// but cannot replace the command object through this interface.
        /// </summary>
        ICommand OpenDocSetCommand { get; }
        ICommand ShowTableTrainingDialogCommand { get; }
        ICommand CloseDocSetCommand { get; }
        ICommand SetClassificationDocSetCommand { get; }
        ICommand ChooseDetailsCommand { get; }
        ICommand SetTestDocSetCommand { get; }
        ICommand SetCustomFilterCommand { get; }
        ICommand SetBenchmarkDocSetCommand { get; }
        ICommand SetExtractionDocSetCommand { get; }
        ICommand SetTableDocSetCommand { get; }
        ICommand SaveDocSetInProjectCommand { get; }
        ICommand RemoveDocSetFromProjectCommand { get; }
        ICommand ToggleIsInProjectCommand { get; }
        ICommand SaveAllDocumentsCommand { get; }
        ICommand SaveSelectedDocumentsCommand { get; }
        ICommand ShowDocumentCommand { get; }
        ICommand RefreshCommand { get; }
        ICommand ReloadCommand { get; }
        ICommand CreateClassAndTableLocatorCommand { get; }
        ICommand ChangeStateToTrainedCommand { get; }
        ICommand AddForClassificationCommand { get; }
        ICommand AddForExtractionCommand { get; }
        ICommand AddForTableTrainingCommand { get; }
        ICommand ResolveConflictsForTrainingSetCommand { get; }
        ICommand OpenInExplorerCommand { get; }
        ICommand OpenInXDocBrowserCommand { get; }
        ICommand GoToSourceCommand { get; }
        ICommand SelectAllDocumentsCommand { get; }
        ICommand ConfigureRuntimeScriptEventsCommand { get; }
        ICommand TestRuntimeScriptEventsCommand { get; }
        ICommand ImportFromNewSamplesCommand { get; }
        ISharedViewModel SharedVm { get; }
        bool AssignClassFilterIsVisible { get; set; }
        string AssignClassListFilter { get; set; }
        ICollectionView AssignClassList { get; set; }
        /// <summary>
        /// ClassificationTrainingSetVm is typed only as IDocumentSetViewModel, while the extraction
        /// and table training sets and the new samples set use concrete classes. Code holding this
        /// interface can therefore reach members of those three that the general set interface does
        /// not declare.
        /// </summary>
        IDocumentSetViewModel ClassificationTrainingSetVm { get; set; }
        ExtractionTrainingDocSetViewModel ExtractionTrainingSetVm { get; set; }
        TableTrainingDocSetViewModel TableTrainingSetVm { get; set; }
        NewSamplesSetViewModel NewSamples { get; set; }
        string ActiveDocumentSetShortDescription { get; }
        IDocumentSetViewModel Selection { get; }
        ObservableCollection<DocSetMetaData> MruDocSets { get; }
        MostRecentlyUsedDocSets MostRecentlyUsedDocSets { get; }
        IDocumentSetViewModel ActiveDocSetViewModel { get; set; }
        ObservableCollection<IDocumentSetViewModel> AllDocSetVMs { get; }
        bool CanDisplayBatchView { get; }
        bool CanDisplayPageView { get; }
        /// <summary>
        /// The three view flags are independent settable booleans, and nothing in this contract
        /// makes one exclusive of the others. CanDisplayBatchView and CanDisplayPageView, by
        /// contrast, are get-only.
        /// </summary>
        bool IsInFlatView { get; set; }
        bool IsInBatchView { get; set; }
        bool IsInPageView { get; set; }
        string TestRuntimeScriptEventsTitle { get; set; }
        ObservableCollection<string> FilterClassNames { get; set; }
        string SelectedDocumentFilter { get; set; }
        void EditDocumentForExtractionTrainingSet();
        bool EditDocumentForExtractionTrainingSetCanExecute();
        void RemoveNewSamplesDocumentSet();
        void UpdateNewSamplesDocumentSet();
        void ResetSelectionDocSet();
        void SetDocumentSetExistingFilterForActiveDocSetViewModel();
        ObservableCollection<IDocumentSetViewModel> InitTrainingSets(string sFullName);
        bool InitDocumentSetViewModels(string sFullName, bool isProjectReadOnly, bool conversionFailed);
        IDocumentSetViewModel AddNewDocumentSetVm(Galtarix.Transformation.Interfaces.IDocumentSet docSet);
        void ClearActiveDocSetViewModel();
        void SelectedSubSetChanged();
        void UpdateCanDisplayBatchView();
        void ChangeAssignedClassForDocumentSets(string oldClassName, string newClassName);
        void SetSelectedClassName(string className);
        /// <summary>
        /// FillDictionary returns a list of key/command pairs rather than a Dictionary, so the
        /// result keeps insertion order and does not reject duplicate keys.
        /// </summary>
        List<KeyValuePair<string, ICommand>> FillDictionary();
        void DeleteTrainingDocumentsForClass(string className);
    }
}
