// Stand-in for the maker's batch-editing library (Galtarix.Mailroom.BatchEditing): the common part of its actions.
// An action edits the batch through the suite's own batch editing (Galtarix.Mailroom.Common.BatchEditing, part 108),
// set up for the project and the root folder of the document it is given, and hands on that editing's events: the
// Before.../After... events of the edit (unless ExecuteEventHandlers is off) and the requests to save, name, rename
// or delete document files.
using System;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Editing = Galtarix.Mailroom.Common.BatchEditing;

namespace Galtarix.Mailroom.BatchEditing
{
    /// <summary>The kind of edit that made a document file go (as the batch editing reports it).</summary>
    public enum Operation
    {
        Copy,
        Move,
        Split,
        Merge,
        Delete,
        Add,
        Create,
        Rotate
    }

    /// <summary>What the deleted document file held.</summary>
    public enum BatchOperationInfo
    {
        Folder,
        Document,
        DocumentNoMorePages,
        Page,
        PageInDocument,
        PageOutOfDocument,
        PageWasFirst,
        PageGetsFirst
    }

    /// <summary>Whether the batch editing validates the documents that an edit changed.</summary>
    public interface IValidationStrategy
    {
        bool ValidateEditedDocuments { get; }
    }

    public abstract class BatchEditingAction
    {
        private readonly CscProject _project;
        private readonly IValidationStrategy _validation;

        protected BatchEditingAction(CscProject project, IValidationStrategy validation)
        {
            _project = project;
            _validation = validation;
            ExecuteEventHandlers = true;
        }

        /// <summary>The action raises its Before... and After... events (off: the edit runs without them).</summary>
        public bool ExecuteEventHandlers { get; set; }

        public event SaveRootXFolderEventHandler SaveRootXFolder;
        public event SaveXDocumentEventHandler SaveXDocument;
        public event DeleteXDocumentEventHandler DeleteXDocument;
        public event RenameXDocumentEventHandler RenameXDocument;
        public event CreatingNewXDocumentEventHandler CreatingNewXDocument;

        protected bool Validate { get { return _validation != null && _validation.ValidateEditedDocuments; } }

        /// <summary>Runs an edit on the batch editing of the document's root folder, with the action's events joined.</summary>
        protected T Run<T>(CscXDocInfo xDocInfo, Func<Editing, T> edit)
        {
            return Run(xDocInfo.GetRootFolder(), edit);
        }

        protected T Run<T>(CscXFolder rootFolder, Func<Editing, T> edit)
        {
            using (var editing = new Editing())
            {
                editing.Init(_project, rootFolder);
                editing.SaveRootXFolder += folder => SaveRootXFolder?.Invoke(folder);
                editing.SaveXDocument += info => SaveXDocument?.Invoke(info);
                editing.DeleteXDocument += (file, operation, info) => DeleteXDocument?.Invoke(file, (Operation)(int)operation, (BatchOperationInfo)(int)info);
                editing.RenameXDocument += (CscXDocInfo info, ref string name) => RenameXDocument?.Invoke(info, ref name);
                editing.CreatingNewXDocument += (ref string name) => CreatingNewXDocument?.Invoke(ref name);
                if (ExecuteEventHandlers) Join(editing);
                return edit(editing);
            }
        }

        /// <summary>Hands on the batch editing's events of this action.</summary>
        protected abstract void Join(Editing editing);

        /// <summary>The global index of a folder as the batch editing takes it: the root folder is -1.</summary>
        protected static int GlobalIndexOf(CscXFolder folder)
        {
            return folder.IsRootFolder ? -1 : folder.GlobalIndex;
        }
    }
}
