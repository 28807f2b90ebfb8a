/*
 * Declares the contract for a view model over one sub-set of a document set, linked upward through
 * ParentDocumentSetVm. It holds the active document, page and folder, the selected documents,
 * pages and folders, and the batch, flat and page view flags. It also declares commands for
 * editing pages, documents and folders, including cut, copy and paste. Documents move between
 * sub-sets through MoveDocuments and CopyDocuments, which take the target sub-set view model and
 * optional recognition and table-detection callbacks; files enter through AddFilesToSubSet.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using Galtarix.Cascade.Project;
using Galtarix.ProjectBuilder.Core.ProjectTree;
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging;
using Galtarix.Shared.WPF.Classes;

namespace Galtarix.ProjectBuilder.Core.ViewModels.Documents.Interfaces
{
    public interface IDocumentSubSetViewModel
    {
        IProjectBuilderDialogService DialogService { get; }
        ISharedViewModel SharedViewModel { get; }
        bool AllowOCR { get; }

        IDocumentSetViewModel ParentDocumentSetVm { get; }
        /// <summary>
        /// IsAllDocumentsSubSet and IsDefault are get-only, so a sub-set's role cannot be set
        /// through this interface. SetAsDefaultSubSetCommand and AllDocumentSubSetVm are declared
        /// on IDocumentSetViewModel instead.
        /// </summary>
        bool IsAllDocumentsSubSet { get; }
        Galtarix.Transformation.Interfaces.IDocumentSubSet DocumentSubSet { get; }
        bool IsLoaded { get; }
        bool IsModified { get; }
        string Name { get; set; }
        string OldName { get; set; }
        string SubSetDisplayName { get; set; }
        bool IsNameValid { get; set; }
        bool IsInEditMode { get; set; }

        bool IsEditable { get; }
        bool IsDefault { get; }
        bool IsExcludedFromTraining { get; set; }
        DocumentNavigation Navigation { get; }

        Galtarix.Transformation.Interfaces.IDocument ActiveDocument { get; set; }
        Galtarix.Transformation.Interfaces.IPageInfo ActivePage { get; set; }
        Galtarix.Transformation.FolderInfo ActiveFolder { get; set; }

        /// <summary>
        /// SelectedPages, SelectedDocuments and SelectedFolders all have setters, and replacing one
        /// swaps the instance, so handlers on the old collection no longer see changes.
        /// SelectedDocuments uses ObservableItemsCollection rather than ObservableCollection.
        /// </summary>
        ObservableCollection<Galtarix.Transformation.Interfaces.IPageInfo> SelectedPages { get; set; }
        ObservableItemsCollection<Galtarix.Transformation.Interfaces.IDocument> SelectedDocuments { get; set; }
        ObservableCollection<Galtarix.Transformation.FolderInfo> SelectedFolders { get; set; }
        bool IsReadOnly { get; }

        ValidationRule DocumentNameValidationRule { get; }
        /// <summary>
        /// DocumentsCount is a long, unlike the int document and page indices used for selection
        /// elsewhere.
        /// </summary>
        long DocumentsCount { get; }

        bool IsInBatchView { get; }
        bool IsInFlatView { get; }
        bool IsInPageView { get; }

        ICommand DeleteCurrentPageCommand { get; }
        ICommand DeleteSelectedPagesCommand { get; }
        ICommand RemoveSelectedDocumentsCommand { get; }
        ICommand MoveCurrentPageLeftCommand { get; }
        ICommand MoveCurrentPageRightCommand { get; }
        ICommand MoveSelectedPagesLeftCommand { get; }
        ICommand MoveSelectedPagesRightCommand { get; }
        ICommand SplitDocumentCommand { get; }
        ICommand RenameFolderCommand { get; }
        ICommand ConnectDocumentsCommand { get; }
        ICommand CreateDocumentCommand { get; }
        ICommand GotoNextPageCommand { get; }
        ICommand GotoPreviousPageCommand { get; }
        ICommand ConfirmDocumentCommand { get; }
        ICommand DeleteBitonalInfoFromDocumentCommand { get; }
        ICommand AssignClassCommand { get; }
        ICommand AssignClassFilterCommand { get; }
        ICommand SortCommand { get; }
        ICommand GotoNextDocumentCommand { get; }
        ICommand GotoPreviousDocumentCommand { get; }

        ICommand RotateCurrentPageLeftCommand { get; }
        ICommand RotateCurrentPageRightCommand { get; }
        ICommand DropPagesCommand { get; }
        ICommand BatchViewDropItemsCommand { get; }
        ICommand CancelCutCommand { get; }
        ICommand CutSelectedItemsCommand { get; }
        ICommand PasteSelectedItemsCommand { get; }
        ICommand CopySelectedItemsCommand { get; }
        ICommand DeleteSelectedItemsCommand { get; }
        ICommand CreateFolderFromSelectedItemsCommand { get; }
        ICommand CreateDocumentFromSelectedItemsCommand { get; }
        ICommand AddDocumentCommand { get; }
        ICommand AddDocumentBeforeCommand { get; }
        ICommand AddPageCommand { get; }
        ICommand AddPageBeforeCommand { get; }
        ICommand MergeSelectedItemsCommand { get; }
        ICommand IgnorePagesCommand { get; }
        ICommand UsePagesCommand { get; }
        ICommand NormalizeSourceFileStructureCommand { get; }

        ICommand SplitSelectedItemsCommand { get; }
        ICommand RotateSelectedItemsLeftCommand { get; }
        ICommand RotateSelectedItemsRightCommand { get; }
        ICommand BitonalizeSourceFilesCommand { get; }

        bool IsCut { get; set; }
        bool IsCopied { get; set; }
        string DisplayName { get; set; }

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

        void PushActiveDocument();
        void PopActiveDocument();
        void ForceRefreshReadOnly();
        /// <summary>
        /// propagate defaults to true, so a bare RefreshDocCount() call passes true.
        /// </summary>
        void RefreshDocCount(bool propagate = true);
        /// <summary>
        /// Both callbacks default to null, so callers that only move documents can omit them. The
        /// first callback receives a document together with a PageRecognizer and paragraph
        /// detection parameters; the second receives a document and a flag.
        /// </summary>
        IList<Galtarix.Transformation.Interfaces.IDocument> MoveDocuments(IList<Galtarix.Transformation.Interfaces.IDocument> documents, IDocumentSubSetViewModel targetSubsetVm,
          Action<Galtarix.Transformation.Interfaces.IDocument, PageRecognizer, Memphis.FR.IMpsParagraphDetectionParams> recognizeAction = null,
          Action<Galtarix.Transformation.Interfaces.IDocument, bool> detectTablesAction = null);
        /// <summary>
        /// CopyDocuments takes and returns a concrete List, whereas MoveDocuments uses IList for
        /// both.
        /// </summary>
        List<Galtarix.Transformation.Interfaces.IDocument> CopyDocuments(List<Galtarix.Transformation.Interfaces.IDocument> documents, IDocumentSubSetViewModel targetSubsetVm,
          Action<Galtarix.Transformation.Interfaces.IDocument, PageRecognizer, Memphis.FR.IMpsParagraphDetectionParams> recognizeAction = null,
          Action<Galtarix.Transformation.Interfaces.IDocument, bool> detectTablesAction = null);
        /// <summary>
        /// All parameters after filePaths are optional: the target folder and both progress box
        /// texts default to null and setConfirmed to false. The bool result is the only outcome
        /// returned to the caller.
        /// </summary>
        bool AddFilesToSubSet(List<string> filePaths, Galtarix.Transformation.FolderInfo folderToAddTo = null,
            string classname = "", string progressBoxMessage = null, string progressBoxTitle = null, bool setConfirmed = false);
        void SetSelectionToNextAvailable(IList<Galtarix.Transformation.Interfaces.IDocument> documentsToRemoveFromSelection);
        Guid GetGuid();
        void Cleanup();
        /// <summary>
        /// As on the parent set interface, Dispose is a plain member and IDisposable is not
        /// inherited. This sub-set therefore cannot appear in a using statement and must be
        /// disposed by an explicit call.
        /// </summary>
        void Dispose();

        /// <summary>
        /// The indexer and Error mirror IDataErrorInfo in shape only. WPF validation consults them
        /// just when the implementing class also implements that interface.
        /// </summary>
        string this[string propertyName] { get; }
        void WindowClosing(object sender, CancelEventArgs e);
        bool TryGetValue(string propertyName, out object value);
        event PropertyChangedEventHandler PropertyChanged;
        void SaveAllDocuments();
        void SetMetadataForSelectedDocuments(string key, string value);
        void ValidateFolderStructure();

        void RenameFolder(string oldName, string newName);
        void UpdateTrainingDocumentCounts(string className);
        void SetActiveDocumentOnlyAsSelected();
    }
}
