/*
 * Reports what verification does to documents: Verify records a document's fields under the name
 * Verify, and InternalCloseBatch marks each document completed and then updates batch performance
 * from the root folder. Work is skipped when the module is disabled, and exceptions are logged
 * rather than rethrown.
 */
using System;
using Galtarix.Cascade.XDoc;
using Galtarix.Reporting.Integration;

namespace Galtarix.Mailroom.Reporting.Session
{
    public class Verification : Module
    {
        public Verification(bool isDisabled = false)
            : base(isDisabled)
        { 
        }

        public void Verify(CscXDocument xDoc)
        {
            if (!IsEnabled || IsDisabledPerBatch)
                return;

            try
            {
                if (xDoc == null)
                    return;

                // Documents are found by xDoc.GUID directly; a missing one is logged and the call
                // stops without recording fields.
                Document reportDocument = Batch.GetDocument(xDoc.GUID);
                if (reportDocument == null)
                {
                    Logger.Error("Verify: reportDocument is null for GUID: " + xDoc.GUID);
                    return;
                }
                reportDocument.UpdateFields(xDoc, "Verify", false);
            }
            catch (Exception ex)
            {
                if (Logger != null)
                    Logger.Error("Error in Verify", ex);
            }
        }

        
        internal void InternalCloseBatch(CscXFolder rootXFolder, BatchState batchState)
        {
            SetDocumentsCompleted(rootXFolder, batchState);
            Batch.UpdatePerformance(rootXFolder);
        }
        private void SetDocumentsCompleted(CscXFolder xFolder, BatchState batchState)
        {
            for (int i = 0; i < xFolder.GetTotalDocumentCount(); i++)
            {
                CscXDocInfo docInfo = xFolder.GetDocInfoByGlobalIndex(i);
                Document reportDocument = Batch.GetDocument(docInfo.GUID);
                if (reportDocument == null)
                {
                    Logger.Error("setDocumentsCompleted: reportDocument is null for GUID: " + docInfo.GUID);
                    continue;
                }
                // Same rule as Validation but keyed on Verified: with Error or Suspended, only
                // documents the folder marks Verified count as completed, while Ready or Completed
                // marks all of them.
                bool isCompleted = batchState == BatchState.Ready || batchState == BatchState.Completed ||
                                   (docInfo.Verified && (batchState == BatchState.Error || batchState == BatchState.Suspended));
                reportDocument.SetCompleted(isCompleted);
            }
        }
    }
}
