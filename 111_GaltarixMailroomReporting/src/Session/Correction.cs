/*
 * Feeds correction-module results into the reporting Batch held by the Module base. Correct copies
 * corrected values from an XDocument onto the matching report document. InternalCloseBatch is
 * reached through Module.CloseBatch when the module type is Correction; it marks documents
 * completed, then updates field statistics and performance.
 */
using Galtarix.Cascade.XDoc;
using Galtarix.Reporting.Integration;
using System;
using System.Collections.Generic;

namespace Galtarix.Mailroom.Reporting.Session
{
    public class Correction : Module
    {
        public Correction(bool isDisabled = false)
            : base(isDisabled)
        {
        }

        /// <summary>
        /// This is called when a document / page / field has corrected values
        /// </summary>
        public void Correct(CscXDocument xDoc)
        {
            // Does nothing unless Start enabled reporting and Disable has not switched it off for
            // the current batch; a null document is ignored too.
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            if (xDoc == null)
            {
                return;
            }

            try
            {
                // The report document is looked up by the XDocument's GUID in the batch built by
                // OpenBatch; a missing match is logged and skipped, and any exception is logged,
                // not rethrown.
                Document reportDocument = Batch.GetDocument(xDoc.GUID);
                if (reportDocument == null)
                {
                    Logger.Error("Correct: reportDocument is null for GUID: " + xDoc.GUID);
                    return;
                }
                reportDocument.UpdateCorrectedFields(xDoc);
            }
            catch (Exception ex)
            {
                if (Logger != null)
                    Logger.Error("Error in CloseBatch", ex);
            }
        }
        #region Internal methods
        internal void InternalCloseBatch(CscXFolder rootXFolder, BatchState batchState)
        {
            SetDocumentsCompleted(batchState);
            Batch.UpdateFieldStatistics(rootXFolder);
            Batch.UpdatePerformance(rootXFolder);
        }

        #endregion Internal methods

        #region Private methods
        // Completed flag of documents must be set before every other connected statistic as
        // the completed flag is used there to decide if documents should be taken / dismissed.
        private void SetDocumentsCompleted(BatchState batchState)
        {
            List<Document> documents = Batch.GetDocuments();

            foreach (var Doc in documents)
            {
                // Completed and Deleted mark every document completed, Ready and Suspended mark
                // only documents already flagged IsCorrected, and any other state marks none (&&
                // binds tighter than ||). Example: in a Suspended batch with one corrected and one
                // uncorrected document, only the first gets SetCompleted(true).
                var isCorrected = batchState == BatchState.Completed
                                  || batchState == BatchState.Deleted
                                  || Doc.IsCorrected && (batchState == BatchState.Ready ||  batchState == BatchState.Suspended);
                Doc.SetCompleted(isCorrected);
            }
        }
        #endregion Private methods
    }
}
