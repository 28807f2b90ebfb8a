// Stand-in for the maker's batch-editing library (Galtarix.Mailroom.BatchEditing): the actions on documents, each
// handing on to the suite's batch editing (108).
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Editing = Galtarix.Mailroom.Common.BatchEditing;

namespace Galtarix.Mailroom.BatchEditing
{
    public class ChangeClass : BatchEditingAction
    {
        public ChangeClass(CscProject project) : base(project, null) { }

        public event BeforeClassChangedEventHandler BeforeClassChanged;
        public event AfterClassChangedEventHandler AfterClassChanged;

        public bool Execute(CscXDocInfo xDocInfo, string newClassName, bool isClassSuggested, bool isClassConfident)
        {
            string oldClassName = xDocInfo.ExtractionClass;
            return Run(xDocInfo, editing => editing.ChangeClass(xDocInfo.GlobalIndex, isClassSuggested, isClassConfident, ref newClassName, oldClassName));
        }

        protected override void Join(Editing editing)
        {
            editing.BeforeClassChanged += (CscXDocInfo info, ref string name, ref bool cancel) => BeforeClassChanged?.Invoke(info, ref name, ref cancel);
            editing.AfterClassChanged += (info, oldName) => AfterClassChanged?.Invoke(info, oldName);
        }
    }

    public class ConfirmClass : BatchEditingAction
    {
        public ConfirmClass(CscProject project) : base(project, null) { }

        public event BeforeClassConfirmedEventHandler BeforeClassConfirmed;
        public event AfterClassConfirmedEventHandler AfterClassConfirmed;

        public bool Execute(CscXDocInfo xDocInfo, string className)
        {
            return Run(xDocInfo, editing => editing.ConfirmClass(xDocInfo.GlobalIndex, className));
        }

        protected override void Join(Editing editing)
        {
            editing.BeforeClassConfirmed += (CscXDocInfo info, string name, ref bool cancel) => BeforeClassConfirmed?.Invoke(info, name, ref cancel);
            editing.AfterClassConfirmed += info => AfterClassConfirmed?.Invoke(info);
        }
    }

    /// <summary>Splits a document before a page: that page and the ones after it become a new document after it.</summary>
    public class SplitDocument : BatchEditingAction
    {
        public SplitDocument(CscProject project, IValidationStrategy validation) : base(project, validation) { }

        public event BeforeSplitDocumentEventHandler BeforeSplitDocument;
        public event AfterSplitDocumentEventHandler AfterSplitDocument;

        public bool Execute(CscXDocInfo xDocInfo, int splitBeforePage)
        {
            return Run(xDocInfo, editing => editing.SplitDocument(xDocInfo.GlobalIndex, splitBeforePage, Validate));
        }

        protected override void Join(Editing editing)
        {
            editing.BeforeSplitDocument += (CscXDocInfo info, int page, ref string name, ref bool cancel) => BeforeSplitDocument?.Invoke(info, page, ref name, ref cancel);
            editing.AfterSplitDocument += (first, second) => AfterSplitDocument?.Invoke(first, second);
        }
    }

    /// <summary>What a copied document came to.</summary>
    public class CopyDocumentResult
    {
        public bool Success { get; set; }
        public CscXDocInfo NewXDocInfo { get; set; }
    }

    /// <summary>Copies a document into its folder at a position.</summary>
    public class CopyDocument : BatchEditingAction
    {
        public CopyDocument(CscProject project, IValidationStrategy validation) : base(project, validation) { }

        public event BeforeCopyDocumentEventHandler BeforeCopyDocument;
        public event AfterCopyDocumentEventHandler AfterCopyDocument;

        public CopyDocumentResult Execute(CscXDocInfo xDocInfo, int toIndexInFolder, bool validate)
        {
            CscXDocInfo copy = null;
            bool success = Run(xDocInfo, editing => editing.CopyDocument(xDocInfo.GlobalIndex, GlobalIndexOf(xDocInfo.ParentFolder), toIndexInFolder, ref copy, validate || Validate));
            return new CopyDocumentResult { Success = success, NewXDocInfo = copy };
        }

        protected override void Join(Editing editing)
        {
            editing.BeforeCopyDocument += (CscXDocInfo info, ref string name, ref bool cancel) => BeforeCopyDocument?.Invoke(info, ref name, ref cancel);
            editing.AfterCopyDocument += (copy, source) => AfterCopyDocument?.Invoke(copy, source);
        }
    }

    public class DeleteDocument : BatchEditingAction
    {
        public DeleteDocument(CscProject project, IValidationStrategy validation) : base(project, validation) { }

        public event BeforeDeleteDocumentEventHandler BeforeDeleteDocument;
        public event AfterDeleteDocumentEventHandler AfterDeleteDocument;

        public bool Execute(CscXDocInfo xDocInfo)
        {
            return Run(xDocInfo, editing => editing.DeleteDocument(xDocInfo.GlobalIndex, Validate));
        }

        protected override void Join(Editing editing)
        {
            editing.BeforeDeleteDocument += (CscXDocInfo info, ref bool cancel) => BeforeDeleteDocument?.Invoke(info, ref cancel);
            editing.AfterDeleteDocument += (folder, index) => AfterDeleteDocument?.Invoke(folder, index);
        }
    }

    /// <summary>Moves a document to a position of a folder; without its event handlers (sorting) no events are raised.</summary>
    public class MoveDocument : BatchEditingAction
    {
        public MoveDocument(CscProject project, IValidationStrategy validation) : base(project, validation) { }

        public event BeforeMoveDocumentEventHandler BeforeMoveDocument;
        public event AfterMoveDocumentEventHandler AfterMoveDocument;

        public bool Execute(CscXDocInfo xDocInfo, CscXFolder targetFolder, int toIndexInFolder)
        {
            bool canceled = false;
            return Run(xDocInfo, editing => ExecuteEventHandlers
                ? editing.MoveDocument(xDocInfo.GlobalIndex, GlobalIndexOf(targetFolder), toIndexInFolder, ref canceled, Validate)
                : editing.MoveDocumentWithoutEvents(xDocInfo.GlobalIndex, GlobalIndexOf(targetFolder), toIndexInFolder, Validate)) && !canceled;
        }

        protected override void Join(Editing editing)
        {
            editing.BeforeMoveDocument += (CscXDocInfo info, CscXFolder target, int targetIndex, CscXFolder source, int sourceIndex, ref bool cancel) =>
                BeforeMoveDocument?.Invoke(info, target, targetIndex, source, sourceIndex, ref cancel);
            editing.AfterMoveDocument += (info, target, targetIndex, source, sourceIndex) => AfterMoveDocument?.Invoke(info, target, targetIndex, source, sourceIndex);
        }
    }

    /// <summary>Appends the pages of the second document to the first; the second goes.</summary>
    public class MergeDocuments : BatchEditingAction
    {
        public MergeDocuments(CscProject project, IValidationStrategy validation) : base(project, validation) { }

        public event BeforeMergeDocumentsEventHandler BeforeMergeDocuments;
        public event AfterMergeDocumentsEventHandler AfterMergeDocuments;

        public bool Execute(CscXDocInfo firstXDocInfo, CscXDocInfo secondXDocInfo)
        {
            return Run(firstXDocInfo, editing => editing.MergeDocument(firstXDocInfo, secondXDocInfo, Validate));
        }

        protected override void Join(Editing editing)
        {
            editing.BeforeMergeDocument += (CscXDocInfo first, CscXDocInfo second, ref bool cancel) => BeforeMergeDocuments?.Invoke(first, second, ref cancel);
            editing.AfterMergeDocument += (merged, page) => AfterMergeDocuments?.Invoke(merged, page);
        }
    }
}
