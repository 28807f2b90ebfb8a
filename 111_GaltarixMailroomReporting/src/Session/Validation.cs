/*
 * Reports what validation does to documents: InitFields records a document's initial fields once,
 * Validate records its class and fields, and InternalCloseBatch marks documents completed and then
 * updates batch performance. Public methods return at once when the module is disabled and log
 * rather than rethrow exceptions.
 */
using System;
using Galtarix.Cascade.XDoc;
using Galtarix.Reporting.Integration;

namespace Galtarix.Mailroom.Reporting.Session
{
    public class Validation : Module
    {
        public int Step { get; private set; }

        /// <summary>
        /// Step defaults to 1 and is fixed once constructed, as its setter is private.
        /// </summary>
        public Validation(bool isDisabled = false, int step = 1)
            : base(isDisabled)
        {
            Step = step;
        }
        
        public void InitFields(CscXDocument xDoc)
        {
            if (!IsEnabled || IsDisabledPerBatch)
                return;
            
            if (xDoc == null)
                return;

            try
            {
                Document reportDocument = Batch.GetDocument(xDoc.GUID);
                if (reportDocument == null)
                {
                    Logger.Error("InitFields: reportDocument is null for GUID: " + xDoc.GUID);
                    return;
                }
                // This check makes InitFields run once per document: a second call for the same
                // GUID only logs at debug level and leaves the first recorded fields untouched.
                if (reportDocument.IsFieldsInitalized)
                {
                    if (Logger.IsDebugEnabled)
                        Logger.Debug("InitFields: reportDocument is already initalized for GUID: " + xDoc.GUID);
                    return;
                }

                string logMsg = reportDocument.InitFields(xDoc);
                if (Logger.IsDebugEnabled)
                    Logger.Debug("InitFields: " + logMsg);
            }
            catch (Exception ex)
            {
                if (Logger != null)
                    Logger.Error("Error in CloseBatch", ex);
            }
        }

        public void Validate(CscXDocument xDoc, string formType = "", string documentClass = "")
        {
            if (!IsEnabled || IsDisabledPerBatch)
                return;
            
            try
            {
                if (xDoc == null)
                    return;

                Document reportDocument = Batch.GetDocument(xDoc.GUID);
                if (reportDocument == null)
                {
                    Logger.Error("Validate: reportDocument is null for GUID: " + xDoc.GUID);
                    return;
                }
                // The class is updated from the document's ExtractionClass, with the optional
                // formType and documentClass, before the fields are recorded.
                reportDocument.UpdateClass(xDoc.ExtractionClass, formType, documentClass);
                reportDocument.UpdateFields(xDoc, "Validate", true);
            }
            catch (Exception ex)
            {
                if (Logger != null)
                    Logger.Error("Error in CloseBatch", ex);
            }
        }

        
        internal void InternalCloseBatch(CscXFolder rootXFolder, BatchState batchState)
        {
            // Completion flags are set per document before the batch-level performance is updated
            // from the same root folder.
            SetDocumentsCompleted(rootXFolder, batchState);
            Batch.UpdatePerformance(rootXFolder);
        }

        private void SetDocumentsCompleted(ICscXFolder xFolder, BatchState batchState)
        {
            // Walks every document of the folder tree by global index; a document missing from the
            // report is logged and skipped so the rest are still marked.
            for (int i = 0; i < xFolder.GetTotalDocumentCount(); i++)
            {
                CscXDocInfo docInfo = xFolder.GetDocInfoByGlobalIndex(i);
                Document reportDocument = Batch.GetDocument(docInfo.GUID);
                if (reportDocument == null)
                {
                    Logger.Error("setDocumentsCompleted: reportDocument is null for GUID: " + docInfo.GUID);
                    continue;
                }
                // For Error or Suspended batches a document counts as completed only if the folder
                // marks it Valid; for example, Error with Valid true gives true.
                bool isCompleted = batchState == BatchState.Ready || batchState == BatchState.Completed ||
                                   (docInfo.Valid && (batchState == BatchState.Error || batchState == BatchState.Suspended));
                reportDocument.SetCompleted(isCompleted);
            }
        }
    }
}
