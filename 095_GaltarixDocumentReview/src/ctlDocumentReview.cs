/*
 * Hosts a document review screen as a WinForms user control, with a review tree, a document
 * viewer, docking panes and an annotation provider. Editing works through twelve batch-editing
 * action objects, one for each kind of class, document or page edit. InitBatchEditingActions
 * builds them all for a project and wires each action's notifications to this control's private
 * handlers. Several actions share the same save, delete, rename and create handlers, so one
 * handler serves whichever action raised the notification. Mark mode is kept in this control and
 * copied into the tree model whenever it changes.
 */
using Infragistics.Win;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinDock;
using Galtarix.Annotations.Components;
using Galtarix.DocumentReview.Classes;
using Galtarix.DocumentReview.Dialogs;
using Galtarix.DocumentReview.Interfaces;
using Galtarix.Mailroom.BatchEditing;
using Galtarix.Mailroom.BatchEditing.DocReview;
using Galtarix.Mailroom.BatchEditing.Helpers;
using Galtarix.Mailroom.BatchEditing.Templates;
using Galtarix.Cascade.Annotations;
using Galtarix.Cascade.Annotations.Interfaces.EventArgs;
using Galtarix.Cascade.Image;
using Galtarix.Cascade.PDFDocument;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Cascade.Extensions.XDoc;
using Galtarix.Cascade.Image.Helpers;
using Galtarix.Cascade.Project.Logging;
using Galtarix.Cascade.XDoc.CustomEventArgs;
using Galtarix.Cascade.XDoc.Interfaces;
using Galtarix.DocumentReview.Helpers;
using Galtarix.Mailroom.ClientLogic;
using Galtarix.Memphis.Viewer;
using Galtarix.Shared;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.Integration;
using Galtarix.Memphis.Extensions;

namespace Galtarix.DocumentReview
{
    public partial class ctlDocumentReview : UserControl, IUserSettingsProvider, IService
    {
        /// <summary>
        /// Backing field for IsMarkMode. Write it only through the property's setter so the tree
        /// model receives the same value.
        /// </summary>
        private bool _isMarkMode = false;
        private const int NUMBEROFPAGESFORPROMPT = 20;
        private ChangeClass _changeClassAction;
        private ConfirmClass _confirmClassAction;
        private SplitDocument _splitDocumentAction;
        private CopyDocument _copyDocumentAction;
        private DeleteDocument _deleteDocumentAction;
        private MoveDocument _moveDocumentAction;
        private MergeDocuments _mergeDocumentsAction;
        private CopyPage _copyPageAction;
        private DeletePage _deletePageAction;
        private MovePage _movePageAction;
        private CopyPageToNewDocument _copyPageToNewDocumentAction;
        private RotatePage _rotatePageAction;
        private const double TOLERANCE = 0.0001;
        /// <summary>
        /// Reachable from other types in this assembly, unlike the other child windows.
        /// </summary>
        internal frmDocument DocumentWindow;
        private AxMpsViewer _docViewer;
        /// <summary>
        /// Readonly reference whose IsMarkMode flag is kept equal to this control's flag by the
        /// IsMarkMode setter.
        /// </summary>
        private readonly DocReviewTreeModel _treeModel;
        private const int MIN_FONT_SIZE = 8;
        private const int MAX_FONT_SIZE = 15;
        private const int MIN_DOCUMENT_COUNT = 2;
        private const int MIN_PAGE_COUNT = 1;
        private bool _licenseChecked;
        private bool _showColorImageChanged;
        private bool _suppressEnterKeyPress;
        private bool _suppressPageUpKeyPress;
        private bool _suppressPageDownKeyPress;
        private bool _triggerCustomHotkey;
        private bool _showSuppressRotateWarning;
        private UserSettings _userSettings;
        private bool _loading;
        private bool _problemBeforeUpdate;
        private bool _suppressRotateWarning;
        /// <summary>
        /// Standard WinForms designer container for components that must be disposed with the
        /// control.
        /// </summary>
        private IContainer components;
        /// <summary>
        /// ElementHost embeds WPF content inside this WinForms control.
        /// </summary>
        private ElementHost elementHost1;
        /// <summary>
        /// Review tree that owns mark-mode toggling, document marking and node selection; the
        /// public members below forward to it.
        /// </summary>
        private DocReviewTree docReviewTree1;
        private UltraDockManager ultraDockManager1;
        private AutoHideControl _UserControl1AutoHideControl;
        private UnpinnedTabArea _UserControl1UnpinnedTabAreaTop;
        private UnpinnedTabArea _UserControl1UnpinnedTabAreaBottom;
        private UnpinnedTabArea _UserControl1UnpinnedTabAreaLeft;
        private UnpinnedTabArea _UserControl1UnpinnedTabAreaRight;
        private Panel PanelViewer;
        private Panel PanelProblem;
        internal UltraLabel lblProblem;
        private Panel panel3;
        private WindowDockingArea windowDockingArea2;
        private DockableWindow dockableWindow2;
        private WindowDockingArea windowDockingArea1;
        private DockableWindow dockableWindow1;
        private AxMpsViewer ctlDocViewer;
        private AnnotationProvider annotationProvider1;

        #region Events

        /// <summary>
        /// Readable by anyone, but set only inside this control, so outside code changes mark mode
        /// through ToggleMarkMode.
        /// </summary>
        public bool IsMarkMode
        {
            get => _isMarkMode;
            private set
            {
                _isMarkMode = value;
                // Pushes the new value into the tree model, so the control and the model agree
                // after every assignment.
                _treeModel.IsMarkMode = value;
            }
        }

        /// <summary>
        /// Forwards to the review tree. The tree decides what marking means for the current
        /// selection.
        /// </summary>
        public void MarkDocument()
        {
            docReviewTree1.MarkDocument();
        }

        /// <summary>
        /// Lets the tree flip its own mode first, then copies the result. For example, if the tree
        /// was in mark mode and this control held false, the tree switches to false and this
        /// control stays false, so the two match afterwards.
        /// </summary>
        public void ToggleMarkMode()
        {
            docReviewTree1.ToggleMarkMode();
            // Reads the state back from the tree instead of negating the local flag, so the tree's
            // value is the one kept.
            IsMarkMode = docReviewTree1.IsMarkMode;
        }

        /// <summary>
        /// Returns the tree's current selection unchanged. Its contents and order are whatever the
        /// tree produces.
        /// </summary>
        public IEnumerable<INode> GetSelectedNodes() =>
            docReviewTree1.GetSelectedNodes();

        /// <summary>
        /// Raised before a document class is changed.
        /// </summary>
        public event EventHandler<BeforeClassChangedEventArgs> BeforeClassChanged;

        /// <summary>
        /// Raised after a document class is changed.
        /// </summary>
        public event EventHandler<AfterClassChangedEventArgs> AfterClassChanged;

        /// <summary>
        /// Raised before a document class is confirmed.
        /// </summary>
        public event EventHandler<BeforeClassConfirmedEventArgs> BeforeClassConfirmed;

        /// <summary>
        /// Raised after a document class is confirmed.
        /// </summary>
        public event EventHandler<AfterClassConfirmedEventArgs> AfterClassConfirmed;

        /// <summary>
        /// Raised before document is deleted.
        /// </summary>
        public event EventHandler<BeforeDeleteDocumentEventArgs> BeforeDeleteDocument;

        /// <summary>
        /// Raised after document is deleted.
        /// </summary>
        public event EventHandler<AfterDeleteEventArgs> AfterDeleteDocument;

        /// <summary>
        /// Raised before deleting a page.
        /// </summary>
        public event DeletePageEventHandler BeforeDeletePage;

        /// <summary>
        /// Raised after deleting a page.
        /// </summary>
        public event DeletePageEventHandler AfterDeletePage;

        /// <summary>
        /// Raised when the root XFolder is about to be saved.
        /// </summary>
        public event EventHandler<SaveXFolderEventArgs> SaveRootXFolder;

        /// <summary>
        ///  Raised when an XDocument is about to be saved.
        /// </summary>
        public event EventHandler<SaveXDocumentEventArgs> SaveXDocument;

        /// <summary>
        /// Raised when an XDocument is about to be deleted.
        /// </summary>
        public event EventHandler<DeleteXDocumentEventArgs> DeleteXDocument;

        /// <summary>
        /// Raised Before a new XDocument is created.
        /// </summary>
        public event EventHandler<CreatingNewXDocumentEventArgs> CreatingNewXDocument;

        /// <summary>
        /// Raised before document split.
        /// </summary>
        public event EventHandler<BeforeSplitDocumentEventArgs> BeforeSplitDocument;

        /// <summary>
        /// Raised after document split.
        /// </summary>
        public event EventHandler<AfterSplitDocumentEventArgs> AfterSplitDocument;

        /// <summary>
        /// Raised before merging documents.
        /// </summary>
        public event EventHandler<BeforeMergeDocumentEventArgs> BeforeMergeDocument;

        /// <summary>
        /// Raised after merging documents.
        /// </summary>
        public event EventHandler<AfterMergedDocumentEventArgs> AfterMergeDocument;

        /// <summary>
        /// Raised before move page.
        /// </summary>
        public event EventHandler<BeforeMovePageEventArgs> BeforeMovePage;

        /// <summary>
        /// Raised after move page.
        /// </summary>
        public event EventHandler<AfterMovePageEventArgs> AfterMovePage;

        /// <summary>
        /// Raised before move document.
        /// </summary>
        public event EventHandler<BeforeMoveDocumentEventArgs> BeforeMoveDocument;

        /// <summary>
        /// Raised after move document.
        /// </summary>
        public event EventHandler<AfterMoveDocumentEventArgs> AfterMoveDocument;

        /// <summary>
        /// Raised before Rotate Page.
        /// </summary>
        public event EventHandler<RotatePageEventArgs> BeforeRotatePage;

        /// <summary>
        /// Raised after Rotate Page.
        /// </summary>
        public event EventHandler<RotatePageEventArgs> AfterRotatePage;

        /// <summary>
        /// Raised when renaming an XDocument.
        /// </summary>
        public event EventHandler<RenameXDocumentEventArgs> RenameXDocument;

        /// <summary>
        /// Raised after copying page.
        /// </summary>
        public event EventHandler<AfterCopyPageEventArgs> AfterCopyPage;

        /// <summary>
        /// Raised after copying document.
        /// </summary>
        public event EventHandler<AfterCopyDocumentEventArgs> AfterCopyDocument;

        /// <summary>
        /// Raised before copying page.
        /// </summary>
        public event EventHandler<BeforeCopyPageEventArgs> BeforeCopyPage;

        /// <summary>
        /// Raised before copying document.
        /// </summary>
        public event EventHandler<BeforeCopyDocumentEventArgs> BeforeCopyDocument;

        /// <summary>
        /// Raised before copying page to new document.
        /// </summary>
        public event EventHandler<BeforeCopyPageToNewDocumentEventArgs> BeforeCopyPageToNewDocument;

        /// <summary>
        /// Raised after copying page to new document.
        /// </summary>
        public event EventHandler<AfterCopyPageToNewDocumentEventArgs> AfterCopyPageToNewDocument;


        #endregion

        /// <summary>
        /// Creates every batch-editing action for the given project and subscribes this control's
        /// handlers to each one. Calling it again replaces all twelve fields with new instances.
        /// Each field is assigned first, then its Detach and Attach helpers run on the instance
        /// that field now holds. In C#, removing a handler that is not subscribed does nothing, so
        /// each Detach-then-Attach pair leaves every handler subscribed exactly once on the current
        /// instance.
        /// </summary>
        public void InitBatchEditingActions(CscProject cscProject, CscXFolder rootFolder)
        {
            // ChangeClass and ConfirmClass take only the project. Every later action also receives
            // a validation strategy.
            _changeClassAction = new ChangeClass(cscProject);
            DetachChangeClassEventHandlers();
            AttachChangeClassEventHandlers();

            _confirmClassAction = new ConfirmClass(cscProject);
            DetachConfirmClassEventHandlers();
            AttachConfirmClassEventHandlers();

            // Each action gets its own new DocumentReviewValidationStrategy instance; no strategy
            // object is shared between actions.
            _splitDocumentAction = new SplitDocument(cscProject, new DocumentReviewValidationStrategy());
            DetachSplitDocumentEventHandlers();
            AttachSplitDocumentEventHandlers();

            // Copy document is wired to seven handlers in AttachCopyDocumentEventHandlers, the
            // most of any action, including creation, deletion and renaming of XDocuments.
            _copyDocumentAction = new CopyDocument(cscProject, new DocumentReviewValidationStrategy());
            DetachCopyDocumentEventHandlers();
            AttachCopyDocumentEventHandlers();

            // Delete document saves only the root folder, not individual XDocuments; see
            // AttachDeleteDocumentEventHandlers.
            _deleteDocumentAction = new DeleteDocument(cscProject, new DocumentReviewValidationStrategy());
            DetachDeleteDocumentEventHandlers();
            AttachDeleteDocumentEventHandlers();

            _moveDocumentAction = new MoveDocument(cscProject, new DocumentReviewValidationStrategy());
            DetachMoveDocumentEventHandlers();
            AttachMoveDocumentEventHandlers();

            _mergeDocumentsAction = new MergeDocuments(cscProject, new DocumentReviewValidationStrategy());
            DetachMergeDocumentsEventHandlers();
            AttachMergeDocumentsEventHandlers();

            _copyPageAction = new CopyPage(cscProject, new DocumentReviewValidationStrategy());
            DetachCopyPageEventHandlers();
            AttachCopyPageEventHandlers();

            _deletePageAction = new DeletePage(cscProject, new DocumentReviewValidationStrategy());
            DetachDeletePageEventHandlers();
            AttachDeletePageEventHandlers();

            _movePageAction = new MovePage(cscProject, new DocumentReviewValidationStrategy());
            DetachMovePageEventHandlers();
            AttachMovePageEventHandlers();

            _copyPageToNewDocumentAction = new CopyPageToNewDocument(cscProject, new DocumentReviewValidationStrategy());
            DetachCopyPageToNewDocumentEventHandlers();
            AttachCopyPageToNewDocumentEventHandlers();

            // Rotate page is the only action here whose Attach helper saves XDocuments but never
            // the root folder.
            _rotatePageAction = new RotatePage(cscProject, new DocumentReviewValidationStrategy());
            DetachRotatePageEventHandlers();
            AttachRotatePageEventHandlers();
        }

        #region Private event handlers
        /// <summary>
        /// Subscribes the before and after class-change handlers plus the two shared save handlers.
        /// DetachChangeClassEventHandlers must remove exactly this set of four.
        /// </summary>
        private void AttachChangeClassEventHandlers()
        {
            _changeClassAction.BeforeClassChanged += OnBeforeChangeClass;
            _changeClassAction.AfterClassChanged += OnAfterChangeClass;
            // OnSaveRootXFolder and OnSaveXDocument are subscribed on many actions, so they must
            // handle a save from any of them.
            _changeClassAction.SaveRootXFolder += OnSaveRootXFolder;
            _changeClassAction.SaveXDocument += OnSaveXDocument;
        }

        /// <summary>
        /// Same four-handler pattern as change class, using the confirm-specific before and after
        /// handlers.
        /// </summary>
        private void AttachConfirmClassEventHandlers()
        {
            _confirmClassAction.BeforeClassConfirmed += OnBeforeConfirmClass;
            _confirmClassAction.AfterClassConfirmed += OnAfterClassConfirmed;
            _confirmClassAction.SaveRootXFolder += OnSaveRootXFolder;
            _confirmClassAction.SaveXDocument += OnSaveXDocument;
        }

        /// <summary>
        /// Split wires its before and after notifications plus both shared save handlers.
        /// </summary>
        private void AttachSplitDocumentEventHandlers()
        {
            _splitDocumentAction.BeforeSplitDocument += OnBeforeSplitDocument;
            _splitDocumentAction.AfterSplitDocument += OnAfterSplitDocument;
            _splitDocumentAction.SaveRootXFolder += OnSaveRootXFolder;
            _splitDocumentAction.SaveXDocument += OnSaveXDocument;
        }

        /// <summary>
        /// Copy document needs the create, delete and rename handlers as well as both save
        /// handlers, seven subscriptions in all.
        /// </summary>
        private void AttachCopyDocumentEventHandlers()
        {
            _copyDocumentAction.BeforeCopyDocument += OnBeforeCopyDocument;
            _copyDocumentAction.AfterCopyDocument += OnAfterCopyDocument;
            _copyDocumentAction.CreatingNewXDocument += OnCreatingNewXDocument;
            _copyDocumentAction.DeleteXDocument += OnDeleteXDocument;
            _copyDocumentAction.RenameXDocument += OnRenameXDocument;
            _copyDocumentAction.SaveRootXFolder += OnSaveRootXFolder;
            _copyDocumentAction.SaveXDocument += OnSaveXDocument;
        }

        /// <summary>
        /// Wires deletion notifications and the XDocument delete handler. It saves only the root
        /// folder; no SaveXDocument handler is attached.
        /// </summary>
        private void AttachDeleteDocumentEventHandlers()
        {
            _deleteDocumentAction.BeforeDeleteDocument += OnBeforeDeleteDocument;
            _deleteDocumentAction.AfterDeleteDocument += OnAfterDeleteDocument;
            _deleteDocumentAction.DeleteXDocument += OnDeleteXDocument;
            _deleteDocumentAction.SaveRootXFolder += OnSaveRootXFolder;
        }

        /// <summary>
        /// Move document has the smallest wiring: before and after notifications plus the root
        /// folder save.
        /// </summary>
        private void AttachMoveDocumentEventHandlers()
        {
            _moveDocumentAction.BeforeMoveDocument += OnBeforeMoveDocument;
            _moveDocumentAction.AfterMoveDocument += OnAfterMoveDocument;
            _moveDocumentAction.SaveRootXFolder += OnSaveRootXFolder;
        }

        /// <summary>
        /// The merge action's events have plural names, BeforeMergeDocuments and
        /// AfterMergeDocuments, but they are routed to singular-named handlers. The merge also uses
        /// the shared XDocument delete handler and both save handlers.
        /// </summary>
        private void AttachMergeDocumentsEventHandlers()
        {
            _mergeDocumentsAction.BeforeMergeDocuments += OnBeforeMergeDocument;
            _mergeDocumentsAction.AfterMergeDocuments += OnAfterMergeDocument;
            _mergeDocumentsAction.DeleteXDocument += OnDeleteXDocument;
            _mergeDocumentsAction.SaveXDocument += OnSaveXDocument;
            _mergeDocumentsAction.SaveRootXFolder += OnSaveRootXFolder;
        }

        /// <summary>
        /// Copy page subscribes to delete and rename as well as both saves, but not to
        /// CreatingNewXDocument.
        /// </summary>
        private void AttachCopyPageEventHandlers()
        {
            _copyPageAction.BeforeCopyPage += OnBeforeCopyPage;
            _copyPageAction.AfterCopyPage += OnAfterCopyPage;
            _copyPageAction.DeleteXDocument += OnDeleteXDocument;
            _copyPageAction.RenameXDocument += OnRenameXDocument;
            _copyPageAction.SaveRootXFolder += OnSaveRootXFolder;
            _copyPageAction.SaveXDocument += OnSaveXDocument;
        }

        /// <summary>
        /// Delete page uses the same six-handler set as copy page, with its own before and after
        /// handlers.
        /// </summary>
        private void AttachDeletePageEventHandlers()
        {
            _deletePageAction.BeforeDeletePage += OnBeforeDeletePage;
            _deletePageAction.AfterDeletePage += OnAfterDeletePage;
            _deletePageAction.DeleteXDocument += OnDeleteXDocument;
            _deletePageAction.RenameXDocument += OnRenameXDocument;
            _deletePageAction.SaveRootXFolder += OnSaveRootXFolder;
            _deletePageAction.SaveXDocument += OnSaveXDocument;
        }

        /// <summary>
        /// Move page uses the same six-handler set as copy page and delete page.
        /// </summary>
        private void AttachMovePageEventHandlers()
        {
            _movePageAction.BeforeMovePage += OnBeforeMovePage;
            _movePageAction.AfterMovePage += OnAfterMovePage;
            _movePageAction.DeleteXDocument += OnDeleteXDocument;
            _movePageAction.RenameXDocument += OnRenameXDocument;
            _movePageAction.SaveRootXFolder += OnSaveRootXFolder;
            _movePageAction.SaveXDocument += OnSaveXDocument;
        }

        /// <summary>
        /// Like copy document, this action also raises CreatingNewXDocument, which goes to the
        /// shared OnCreatingNewXDocument handler.
        /// </summary>
        private void AttachCopyPageToNewDocumentEventHandlers()
        {
            _copyPageToNewDocumentAction.BeforeCopyPageToNewDocument += OnBeforeCopyPageToNewDocument;
            _copyPageToNewDocumentAction.AfterCopyPageToNewDocument += OnAfterCopyPageToNewDocument;
            _copyPageToNewDocumentAction.SaveRootXFolder += OnSaveRootXFolder;
            _copyPageToNewDocumentAction.SaveXDocument += OnSaveXDocument;
            _copyPageToNewDocumentAction.CreatingNewXDocument += OnCreatingNewXDocument;
        }

        /// <summary>
        /// Wires only before, after and the XDocument save; the root folder save is not subscribed
        /// for rotation.
        /// </summary>
        private void AttachRotatePageEventHandlers()
        {
            _rotatePageAction.BeforeRotatePage += OnBeforeRotatePage;
            _rotatePageAction.AfterRotatePage += OnAfterRotatePage;
            _rotatePageAction.SaveXDocument += OnSaveXDocument;
        }

        /// <summary>
        /// Removes the same four handlers that AttachChangeClassEventHandlers adds. When the field
        /// is null there is nothing to detach from, so it returns without touching events.
        /// </summary>
        private void DetachChangeClassEventHandlers()
        {
            // Guard for a null field; every line after it dereferences the action.
            if (_changeClassAction == null) return;
            _changeClassAction.BeforeClassChanged -= OnBeforeChangeClass;
            _changeClassAction.AfterClassChanged -= OnAfterChangeClass;
            _changeClassAction.SaveRootXFolder -= OnSaveRootXFolder;
            _changeClassAction.SaveXDocument -= OnSaveXDocument;
        }

        /// <summary>
        /// Mirror of AttachConfirmClassEventHandlers. If a subscription is added to or removed from
        /// one of these two methods, the other must change to match, or a handler could stay
        /// subscribed or be added twice.
        /// </summary>
        private void DetachConfirmClassEventHandlers()
        {
            // Returns early when no confirm action has been assigned, so the unsubscriptions below
            // never dereference null.
            if (_confirmClassAction == null) return;
            _confirmClassAction.BeforeClassConfirmed -= OnBeforeConfirmClass;
            _confirmClassAction.AfterClassConfirmed -= OnAfterClassConfirmed;
            _confirmClassAction.SaveRootXFolder -= OnSaveRootXFolder;
            _confirmClassAction.SaveXDocument -= OnSaveXDocument;
        }
        #endregion
    }
}
