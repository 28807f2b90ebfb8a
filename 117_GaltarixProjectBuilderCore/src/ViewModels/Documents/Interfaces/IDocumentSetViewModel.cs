/*
 * Declares the contract for a view model wrapping one document set. It carries flags for the set's
 * role (training, test, benchmark, new samples, selection), its sub-set view models with a
 * selected, default and all-documents sub-set, the commands a UI binds to, and operations to save,
 * refresh, split, rename and prepare the set for classification training. It also has a UI-thread
 * Dispatcher, an IMessenger, a validation-style indexer and its own PropertyChanged event, so code
 * typed only by this interface can bind and subscribe without a cast. Each set reaches the
 * management contract through DocSetManagement.
 */
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Windows.Input;
using System.Windows.Threading;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.ProjectBuilder.Core.General;
using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging;
using Galtarix.Transformation;
using Galtarix.Transformation.Interfaces;
using ICscImage = Galtarix.Cascade.Image.ICscImage;

namespace Galtarix.ProjectBuilder.Core.ViewModels.Documents.Interfaces
{
    public interface IDocumentSetViewModel
    {
        string DocumentSetShortDescription { get; }
        ObservableCollection<ColumnDefinition> ColumnDefinitions { get; set; }
        string CurrentFilterOption { get; set; }
        string CurrentFilterValue { get; set; }
        bool SupportsHierarchy { get; }
        bool IsTrainingSet { get; }
        bool SupportsDefaultSubSet { get; }
        string DisplayName { get; }
        bool IsBenchmarkSet { get; }
        bool IsBenchmarkSetAndKtaClassificationGroup { get; }
        bool IsLoaded { get; }
        /// <summary>
        /// IsDummy and IsReadOnly are settable, while IsLoaded, IsModified and the role flags are
        /// get-only. Of these, only the first two can be changed by callers through this interface.
        /// </summary>
        bool IsDummy { get; set; }
        bool IsReadOnly { get; set; }
        bool IsSelection { get; }
        bool IsNewSamplesSet { get; }
        bool IsClassificationTrainingSet { get; }
        bool IsExtractionTrainingSet { get; }
        bool IsTableTrainingSet { get; }
        bool IsTestSet { get; }
        bool IsTestOrBenchmarkSet { get; }
        bool IsInProject { get; set; }

        /// <summary>
        /// AllDocumentSubSets has a setter, and assigning a new collection leaves any
        /// CollectionChanged handler attached to the old instance. Listeners must re-subscribe
        /// after such a swap.
        /// </summary>
        ObservableCollection<IDocumentSubSetViewModel> AllDocumentSubSets { get; set; }
        DocumentSetPurpose Purpose { get; set; }
        DocumentSetPurpose SelectionSourcePurpose { get; }
        string SelectionSource { get; }
        IDocumentSubSetViewModel SourceDocumentSubSet { get; }
        IDocSetManagementViewModel DocSetManagement { get; }
        bool IsModified { get; }
        bool KeepDocSetsExpanded { get; set; }
        bool CanBeRemoved { get; set; }
        bool CanRemoveDocSetFromProject { get; }
        bool CanCreateDocumentSubSet { get; }
        string ProjectRootPath { get; set; }
        string AbsoluteDocSetPath { get; }
        bool ShowAbsoluteDocSetPath { get; }
        eDocumentSetType DocStoreType { get; }
        IDocumentSet DocumentSet { get; set; }
        IDocumentSubSetViewModel SelectedDocumentSubSet { get; set; }
        IDocumentSubSetViewModel DefaultDocumentSubSetVm { get; set; }
        IDocumentSubSetViewModel AllDocumentSubSetVm { get; }

        ICommand ClearSelectionCommand { get; }
        ICommand RemoveDocumentSubSetCommand { get; }
        ICommand AddDocumentsToSelectedSubSetCommand { get; }
        ICommand AddDocumentsToActiveFolderCommand { get; }
        ICommand RenameDocumentSubSetCommand { get; }
        ICommand DuplicateDocumentSubSetCommand { get; }
        ICommand SetAsDefaultSubSetCommand { get; }
        ICommand SplitDocumentSetSubSetCommand { get; }
        ICommand SortDocumentOnDiskByClassCommand { get; }
        ICommand UploadBenchmarkSetCommand { get; }
        ICommand DeleteBenchmarkSetCommand { get; }
        ICommand SwitchExcludeStateCommand { get; }
        ICommand CreateDocumentSubSetCommand { get; }

        bool IsGenericSubSetSelected { get; }
        bool IsSpecificSubSetSelected { get; }
        bool IsClassificationSubSetSelected { get; }
        bool CanReload { get; }

        #region messenger
        /// <summary>
        /// Gets the dispatcher of the UI thread.
        /// </summary>
        Dispatcher Dispatcher { get; set; }

        /// <summary>
        /// Gets the IMessenger instance
        /// </summary>
        IMessenger Messenger { get; set; }

        /// <summary>
        /// Gets the validation errors for the view model.
        /// </summary>
        string Error { get; }

        #endregion

        void ClearSelected();
        void InitColumnDefinitions();

        #region Events
        /// <summary>
        /// Occurs when the document set view model is closing.
        /// </summary>

        event EventHandler Closing;
        #endregion Events

        string GetDisplayName();
        bool CheckIfProjectIsReadOnly();
        bool CheckIfSelectionContainsProtectedDocuments();
        void ResetSelection();
        void SetSelectionSource(IDocumentSubSetViewModel sourceDocSubSet, string selectionLabel);
        void UpdateSubsetSelection();
        /// <summary>
        /// Calls that omit closeDialogAtEnd pass true; the same default rule applies to
        /// unloadDocuments in SaveDocumentSet.
        /// </summary>
        void SortDocumentOnDiskByClass(bool closeDialogAtEnd = true);
        void Close();
        string ToString();
        IDocumentSubSetViewModel GetDocSubSetVmByName(string name);
        void SaveDocumentSet(bool unloadDocuments = true);
        void ClearDocumentSetXmlRepresentation();
        void SaveSelectedDocuments();
        void Refresh();
        /// <summary>
        /// Each class-name key maps to a pair of booleans. Which flag is which is set by the
        /// implementation, not by the tuple, whose items are only Item1 and Item2.
        /// </summary>
        System.Collections.Generic.Dictionary<string, Tuple<bool, bool>> GetClassesTrainingProperties();
        CscTrainingSet PrepareDocumentSetForClassificationTraining(DocumentPreparationOption documentPreparationOption, bool sortOnDisk);
        ICscImage BitonalizeOnDemand(IPageInfo page);
        void RenameClass(string oldClassName, string newClassName);
        IDocumentSubSetViewModel CreateDocumentSubSetVm(string name);
        void SplitDocumentSubSetVm(string subSetName1, string subSetName2, int percentageOrNumber, bool bPercentage, bool bRandomize);
        void RefreshSubSetsDocCount();
        void UnloadUnmodifiedDocument();
        Guid GetGuid();
        void Cleanup();
        /// <summary>
        /// Dispose is declared as a plain method, and this interface does not inherit IDisposable.
        /// A using statement over an IDocumentSetViewModel-typed value therefore does not compile,
        /// and Dispose must be called directly.
        /// </summary>
        void Dispose();
        void DisconnectDocumentSetEvents();

        /// <summary>
        /// Together with Error, this indexer has the shape of IDataErrorInfo. WPF validation reads
        /// them only when the implementing class itself implements IDataErrorInfo, since this
        /// interface does not inherit it.
        /// </summary>
        string this[string propertyName] { get; }
        void WindowClosing(object sender, CancelEventArgs e);
        void NotifyPropertyChanged(string propertyName);
        /// <summary>
        /// Because value is an out parameter, every implementation must assign it on each return
        /// path, including when it returns false.
        /// </summary>
        bool TryGetValue(string propertyName, out object value);
        event PropertyChangedEventHandler PropertyChanged;
        void ValidateFolderHierarchy();
        void RenameFolder(string oldName, string newName);
        bool CanUseAsTrainingSet { get; }
        void SetMetadataForSelectedDocuments(string key, string value);
        void LoadDocumentData();
        bool CanClearData { get; }
        void SaveDocumentSetToBasePath(string basePath, string relativePath);
        void SetKeyValuePairForSelectedDocuments(string key, string value);
    }
}
