/*
 * Records editing actions on documents and pages, mostly by string ids. IsInteractive and
 * IsInstantTransfer are flags, and SendPendingChanges sends the changes that are still pending.
 */
using System;
using System.Collections.Generic;
using Galtarix.Reporting.Integration.API;

namespace Galtarix.Reporting.Integration
{
    public interface IEdit
    {
        bool IsInteractive { get; set; }
        bool IsInstantTransfer { get; set; }
        void SendPendingChanges();
        void GeneralDocAction(int actionId, string docId);
        /// <summary>
        /// This overload pairs a document action with a page action applied to the listed pages.
        /// </summary>
        void GeneralDocAction(int docActionId, string docId, int pageActionId, IList<string> pages);
        void GeneralPageAction(int actionId, string pageId, string docId);
        /// <summary>
        /// Whole-document moves come in three forms: within, out of and into. Each takes the list
        /// of page ids.
        /// </summary>
        void MoveDocument(string id, IList<String> pages);
        void MoveDocumentOut(string id, IList<String> pages);
        void MoveDocumentIn(string id, IList<String> pages);
        void CopyDocument(string idOrig, string idNew, IList<String> newPages);
        void RejectDocument(string id, string rejectNote);
        void UnrejectDocument(string id);
        /// <summary>
        /// Takes the whole IDocument rather than an id, unlike DeleteDocumentByRetention, which
        /// needs only the id and a page count.
        /// </summary>
        void DeleteDocument(IDocument doc, IList<String> deletedPages, bool completeProcessing);
        void DeleteDocumentByRetention(string docId, int pageCount);
        void CompleteProcessingDocument(string id);
        void CreateDocument(string id);
        void SplitDocument(string idOrig, string idNew, IList<String> movedPages);
        /// <summary>
        /// The extra rangesOfPages string passes the page ranges as text alongside the list of
        /// moved pages.
        /// </summary>
        void SplitDocument(string idOrig, string idNew, IList<String> movedPages, string rangesOfPages);
        /// <summary>
        /// The removed document is passed whole; the remaining one is passed only by id.
        /// </summary>
        void MergeDocument(IDocument removed, string idRemaining, IList<string> movedPages, string rangesOfPages);
        void DeleteDocumentFieldRow(string idDocument, string fieldName, int rowId);
        void ExportDocument(string id, string exportConnector, string exportedId);
        void PagesMoved(string sourceDocId, string destDocId, string rangesOfPages);
        void ExportDocument(string id, string exportConnector, string exportedId, bool completeProcessing);
        /// <summary>
        /// Each class change carries the previous and new type id and version as separate strings.
        /// </summary>
        void ChangeSuggestedClass(string id, string previousTypeId, string previousTypeVersion, string newTypeId, string newTypeVersion);
        void AcceptSuggestedClass(string id, string documentTypeId, string documentTypeVersion);
        void ChangeConfidentClass(string id, string previousTypeId, string previousTypeVersion, string newTypeId, string newTypeVersion);
        void MovePage(string id, string sourceDocId);
        void MovePageOut(string id);
        void MovePageIn(string id);
        /// <summary>
        /// Deleting a page also takes its position within the document.
        /// </summary>
        void DeletePage(string id, string docId, int pagePosition);
        void CopyPage(string idOrig, string idNew, string docId);
        void RotatePage(string id, string docId);
        void RejectPage(string id, string rejectNote, string docId);
        void ScanPage(string id, String docId);
        void AnnotatePage(String id, string docId);
        void ReplacePage(string id, string docId);
        void UnrejectPage(string id, String docId);
        void RedactPage(string id, string docId);
        void OverrideDocumentProblem(string docId);
        void RestoreDocumentProblem(string docId);
        void OverrideFolderProblem(string folderId);
        void RestoreFolderProblem(string folderId);
        /// <summary>
        /// Argument order is not uniform: DeleteAnnotation takes docId before pageId, while
        /// MaskPage and most page calls take the page id first.
        /// </summary>
        void DeleteAnnotation(string docId, string pageId);
        void MaskPage(string pageId, string docId);
    }
}
