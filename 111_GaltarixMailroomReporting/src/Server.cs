/*
 * Forwards events from the server-side batch run to the reporting Batch held by Module: batch and
 * document creation, separation, per-document processing and action items. At close it marks
 * documents completed. Each public method returns at once when the module is disabled globally or
 * for this batch, and logs rather than rethrows any exception from its body. Process flags a
 * document as processed, and InternalCloseBatch reads that flag to decide completion for batches
 * that end in Error or Suspended.
 */
using System;
using System.Collections.Generic;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Mailroom.Shared;
using Galtarix.Mailroom.Shared.Action;
using Galtarix.Reporting.Integration;

namespace Galtarix.Mailroom.Reporting
{
    namespace Session
    {
        /// <summary>
        /// Batch, Buffer and Index are aliases with the same values as Unkown, BatchClose and
        /// BatchOpen, so code receiving an ItemSource can't tell an alias from its partner, and
        /// ToString may print either name.
        /// </summary>
        public enum ItemSource { Unkown, BatchClose, BatchOpen, RootFolderDoFoldering,
            // The name under which the modules (088) report the batch as a whole when they close it: its final values go.
            Batch = Unkown,
            // The names under which verification (040) reports the batch's closing and its opening (indexing) events.
            Buffer = BatchClose, Index = BatchOpen };

        public class Server : Module
        {
            public Server(bool isDisabled = false)
                : base(isDisabled)
            { 
            }

            public void CreateBatch(CscProject project, CscXFolder rootXFolder, IBatchInfo batchInfo)
            {
                if (!IsEnabled || IsDisabledPerBatch)
                    return;

                try
                {
                    InternalCreateBatch(project, rootXFolder, batchInfo);
                }
                catch (Exception ex)
                {
                    // When Logger is null the exception is dropped without any trace.
                    if (Logger != null)
                        Logger.Error("Error in CreateBatch", ex);
                }
            }

            public void FinalizeCreateBatch()
            {
                if (!IsEnabled || IsDisabledPerBatch)
                    return;

                try
                {
                    Batch.FinalizeCreateBatch();
                }
                catch (Exception ex)
                {
                    if (Logger != null)
                        Logger.Error("Error in FinalizeCreateBatch", ex);
                }
            }

            public void CreateDocument(CscXDocInfo originalXDocInfo, bool createdFromLoosePages)
            {
                if (!IsEnabled || IsDisabledPerBatch)
                    return;

                try
                {
                    Batch.CreateDocument(originalXDocInfo, createdFromLoosePages);
                }
                catch (Exception ex)
                {
                    if (Logger != null)
                        Logger.Error("Error in CreateDocument", ex);
                }
            }

            public void Separate(CscXDocument originalDoc, CscXDocument newDoc)
            {
                if (!IsEnabled || IsDisabledPerBatch)
                    return;

                try
                {
                    Batch.Separate(originalDoc, newDoc);
                }
                catch (Exception ex)
                {
                    if (Logger != null)
                        Logger.Error("Error in FinalizeSeparation", ex);
                }
            }

            public void FinalizeSeparation(CscXDocument origDoc)
            {
                if (!IsEnabled || IsDisabledPerBatch)
                    return;

                try
                {
                    Batch.FinalizeSeparation(origDoc);
                }
                catch (Exception ex)
                {
                    if (Logger != null)
                        Logger.Error("Error in FinalizeSeparation", ex);
                }
            }

            public void Process(CscXDocument xDoc, bool classify, bool extractAndValidate, string formType = "", string documentClass = "")
            {
                if (!IsEnabled || IsDisabledPerBatch)
                    return;

                try
                {
                    // The report document is looked up by the GUID that Batch.GetGUID returns for
                    // the xDoc's GUID, not by xDoc.GUID directly as Validation and Verification
                    // do.
                    var docGUID = Batch.GetGUID(xDoc.GUID);
                    Document reportDocument = Batch.GetDocument(docGUID);
                    // With no report document the call logs and stops, so IsProcessed stays false
                    // for that document.
                    if (reportDocument == null)
                    {
                        Logger.Error("Process: reportDocument is null for GUID: " + docGUID);
                        return;
                    }
                    // Performance is updated before the log text is built, so the debug line shows
                    // the new performance values, followed by the classification when classify is
                    // set.
                    reportDocument.UpdatePerformance(xDoc);
                    
                    string logMsg = string.Empty;
                    // The log string is only assembled when debug logging is on, sparing the
                    // string work otherwise.
                    if (Logger.IsDebugEnabled)
                    {
                        logMsg = reportDocument.CreateLogDocID();
                        logMsg += reportDocument.CreateLogStringForPerformance(";", false);
                    }
                    
                    if (classify)
                    {
                        reportDocument.UpdateClassification(xDoc, formType, documentClass);
                        if (Logger.IsDebugEnabled)
                            logMsg += reportDocument.CreateLogStringForClassification(";");
                    }
                    
                    if (Logger.IsDebugEnabled)
                        Logger.Debug("Process: " + logMsg);

                    // Fields are only recorded when extractAndValidate is set; the third argument
                    // is false here, while Validation passes true.
                    if (extractAndValidate)
                        reportDocument.UpdateFields(xDoc, "Process", false);
                    
                    // Set last, so a document counts as processed only when every earlier step
                    // finished without throwing; InternalCloseBatch relies on this flag.
                    reportDocument.IsProcessed = true;
                }
                catch (Exception ex)
                {
                    if (Logger != null)
                        Logger.Error("Error in Process", ex);
                }
            }

            /// <summary>
            /// Sends the items to ChildBatch instead of Batch when executedForChildBatch is set;
            /// both receive the same arguments.
            /// </summary>
            public void ReportActionItems(List<ActionItem> actionItems, bool docFieldsChanged, bool classChanged, ItemSource itemSource, bool executedForChildBatch = false)
            {
                if (!IsEnabled || IsDisabledPerBatch)
                    return;

                try
                {
                    if (!executedForChildBatch)
                        Batch.ReportActionItems(actionItems, docFieldsChanged, classChanged, itemSource);
                    else
                        ChildBatch.ReportActionItems(actionItems, docFieldsChanged, classChanged, itemSource);
                }
                catch (Exception ex)
                {
                    if (Logger != null)
                        Logger.Error("Error in ReportActionItems for " + itemSource.ToString(), ex);
                }
            }

            
            internal void InternalCloseBatch(CscXFolder rootXFolder, BatchState batchState)
            {
                List<Document> reportDocuments = Batch.GetDocuments();
                foreach (Document reportDocument in reportDocuments)
                {
                    // A document is completed when the batch ended Ready or Completed, or when it
                    // ended Error or Suspended and the document was processed. For example,
                    // Suspended with IsProcessed true gives true, Suspended with IsProcessed false
                    // gives false, and Ready gives true either way.
                    bool isCompleted = batchState == BatchState.Ready || batchState == BatchState.Completed ||
                                       (reportDocument.IsProcessed && (batchState == BatchState.Error || batchState == BatchState.Suspended));
                    reportDocument.SetCompleted(isCompleted);
                }
            }
        }
    }
}
