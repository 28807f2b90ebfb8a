/*
 * Describes one open batch. It exposes the batch's info and an edit session, and records review,
 * classification and field changes. It ends through Abandon or one of the Close variants, which
 * take the final state, the loose pages, the documents and the batch fields.
 */
using Galtarix.Reporting.Integration.API;
using System;
using System.Collections.Generic;

namespace Galtarix.Reporting.Integration
{
    public interface IBatchSession
    {
        int TimeInClassSep { get; set; }
        IBatchInfo BatchInfo { get; }
        void Close(BatchState state, IList<IPage> loosePages, IList<IDocument> documents, IList<IBatchField> batchFields);
        void Abandon();
        /// <summary>
        /// Unlike Close, this takes the documents as an IEnumerable, plus separate partial data for
        /// the documents that were left unchanged.
        /// </summary>
        void CloseWithSomeDocumentsNotChanged(BatchState state, IList<IPage> loosePages, IEnumerable<IDocument> documents, IList<IBatchField> batchFields, IEnumerable<DocumentPartialData> unchangedDocumentIdsWithPages);
        void CloseTimed(BatchState state, IList<IPage> loosePages, IList<IDocument> documents, IList<IBatchField> batchFields, DateTime when);
        IEdit GetEditSession();
        string SerializeBatchSummary();
        void StartDocumentReview(IRules info);
        void EndDocumentReview(ISeparation info);
        /// <summary>
        /// The previous and new type each come as an id and version pair.
        /// </summary>
        void UpdateDocumentType(string docId, string previousTypeId, string previousTypeVersion, string newTypeId, string newTypeVersion, double confidence, bool isSystemChange);
        void UpdateFieldBySystem(string fieldId);
        void UpdateFieldBySystemWithDefaultValue(IField field);
        void UpdateFieldManually(IField field, string oldValue, bool allFieldChanges);
        void CopyFieldFromAnotherDocument(IField field, string anotherDocId, bool allFieldChanges);
    }
}
