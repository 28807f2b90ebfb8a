using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation.EventArgs
{
    /// <summary>
    /// One item of several moved; a handler may stop the moves that follow.
    /// </summary>
    public class ItemMovedEventArgs<T> : System.EventArgs
    {
        public ItemMovedEventArgs(T item, int numberMoved, int totalCount)
        {
            Item = item;
            NumberMoved = numberMoved;
            TotalCount = totalCount;
        }

        public T Item { get; }

        public int NumberMoved { get; }

        public int TotalCount { get; }

        public bool CancelFurtherProcessing { get; set; }
    }

    /// <summary>
    /// A document set was saved, whole or the chosen documents.
    /// </summary>
    public class DocumentSetSaveEventArgs : System.EventArgs
    {
        public DocumentSetSaveEventArgs(DocumentSetSaveType saveType)
        {
            SaveType = saveType;
        }

        public DocumentSetSaveType SaveType { get; }
    }

    /// <summary>
    /// A document left a filtered collection.
    /// </summary>
    public class DocumentRemovedFromFilteredCollectionArgs : System.EventArgs
    {
        public DocumentRemovedFromFilteredCollectionArgs(IDocument document)
        {
            Document = document;
        }

        public IDocument Document { get; }
    }

    /// <summary>
    /// Progress of a long file operation; a handler may cancel it.
    /// </summary>
    public class ProgressEventArgs : System.EventArgs
    {
        public ProgressEventArgs(int current, int total, FileOperation operation)
        {
            Current = current;
            Total = total;
            Operation = operation;
        }

        public int Current { get; }

        public int Total { get; }

        public FileOperation Operation { get; }

        public bool Cancel { get; set; }
    }

    /// <summary>
    /// A file could not be handled; the handler answers with the action to take (ignore it,
    /// ignore all, retry, clean up or cancel).
    /// </summary>
    public class FileHandlingErrorEventArgs : System.EventArgs
    {
        public FileHandlingErrorEventArgs(string filename, string message, FileErrorAction action, FileOperation operation,
            bool canRetry, bool canIgnoreAll, bool canCleanup, bool canCancel)
        {
            Filename = filename;
            Message = message;
            Action = action;
            Operation = operation;
            CanRetry = canRetry;
            CanIgnoreAll = canIgnoreAll;
            CanCleanup = canCleanup;
            CanCancel = canCancel;
        }

        public string Filename { get; }

        public string Message { get; }

        public FileErrorAction Action { get; set; }

        public FileOperation Operation { get; }

        public bool CanRetry { get; }

        public bool CanIgnoreAll { get; }

        public bool CanCleanup { get; }

        public bool CanCancel { get; }
    }

    /// <summary>
    /// A subset of a document set was created, changed or removed.
    /// </summary>
    public class DocumentSubSetEventArgs : System.EventArgs
    {
        public DocumentSubSetEventArgs(IDocumentSubSet subSet)
        {
            SubSet = subSet;
        }

        public IDocumentSubSet SubSet { get; }
    }
}
