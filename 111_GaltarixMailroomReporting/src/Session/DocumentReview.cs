/*
 * Collects review statistics from a batch's folder tree at the start and end of a validation
 * session, hands them to the reporting batch session, and logs them. StartDocumentReview
 * recomputes the problem, rule-failure and unclassified counts into instance fields and passes
 * them on through an IRules object. EndDocumentReview does the same for page split counts through
 * an ISeparation object. Review updates one reporting document's class from an XDocument, and
 * InternalCloseBatch marks documents completed according to the batch state before updating
 * performance data. The counters are shared between the evaluate methods and the log writers, so
 * each log call must come after its evaluation.
 */
using System;
using System.Collections.Generic;
using Galtarix.Cascade.XDoc;
using Galtarix.Reporting.Integration;

namespace Galtarix.Mailroom.Reporting.Session
{
    /// <summary>
    /// Reports document review statistics of a batch.
    /// </summary>
    public class DocumentReview : Module
    {
        /// <summary>
        /// Filled by EvaluateProblemsAndFailures and read by StartDocumentReview and its log
        /// writer; the values stay in place between calls until the next evaluation resets them.
        /// </summary>
        private int _batchProblems;
        private int _batchRuleFailures;
        private int _documentProblems;
        private int _documentRuleFailures;
        private int _documentsUnclassified;
        private int _folderProblems;
        private int _folderRuleFailures;
        /// <summary>
        /// Split counters are either filled by EvaluateSplits or zeroed in EndDocumentReview, then
        /// reported and logged there.
        /// </summary>
        private int _missingSplits; 
        private int _wrongSplits;
        private int _correctSplits;

        public DocumentReview(bool isDisabled = false) : base(isDisabled)
        {
        }

        /// <summary>
        /// Scripting method. To be called before entering the Validation Station
        /// </summary>
        public void StartDocumentReview(CscXFolder rootXFolder)
        {
            // All reporting is skipped when the module is disabled globally or for this batch, and
            // the counters keep their previous values.
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            try
            {
                // Common reporting part
                IRules rulesInfo = Galtarix.Reporting.Integration.Reporting.CreateRulesInfo();
                // Must run before the assignments below, because it resets and fills the fields
                // they copy.
                this.EvaluateProblemsAndFailures(rootXFolder);
                // Module specific reporting part
                rulesInfo.BatchProblems = this._batchProblems;
                rulesInfo.BatchRuleFailures = this._batchRuleFailures; 
                rulesInfo.DocumentProblems = this._documentProblems;
                rulesInfo.DocumentRuleFailures = this._documentRuleFailures;
                rulesInfo.DocumentsUnclassified = this._documentsUnclassified;
                rulesInfo.FolderProblems = this._folderProblems;
                rulesInfo.FolderRuleFailures = this._folderRuleFailures;
                // The log line is written only after the session call returns; if the call throws,
                // logging is skipped and control goes to the catch block.
                BatchSession.StartDocumentReview(rulesInfo);
                WriteLogStartDocumentReview();

            }
            catch (Exception ex)
            {
                // The error is logged only when a logger is set, and the exception is swallowed
                // either way, so the scripting caller carries on.
                if (Logger != null)
                {
                    Logger.Error("Error in StartDocumentReview", ex);
                }
            }
        }

        /// <summary>
        /// Scripting method. To be called when details of a document are potentially changed.
        /// </summary>
        public void Review(CscXDocument xDoc, string formType = "",
            string documentClass = "")
        {
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            // A null document is ignored without any log entry.
            if (xDoc == null)
            {
                return;
            }

            try
            {
                // The reporting document is looked up by the XDocument's GUID; an unknown GUID is
                // logged and the class update is skipped.
                Document reportDocument = Batch.GetDocument(xDoc.GUID);
                if(reportDocument == null)
                {
                    Logger.Error("Review: reportDocument is null for GUID: " + xDoc.GUID);
                    return;
                }
                // The caller's optional form type and document class are passed along with the
                // extraction class, and empty defaults are forwarded unchanged.
                reportDocument.UpdateClass(xDoc.ExtractionClass, formType, documentClass);

            }
            catch (Exception ex)
            {
                if (Logger != null)
                {
                    Logger.Error("Error in CloseBatch", ex);
                }
            }
        }

        /// <summary>
        /// Scripting method. To be called when exiting the Validation Station.
        /// </summary>
        public void EndDocumentReview(CscXFolder rootXFolder)
        {
            if (!IsEnabled || IsDisabledPerBatch)
            {
                return;
            }

            try
            {
                // Split statistics are evaluated only when document separation is active in the
                // project; otherwise all three counters are zeroed, so values from an earlier call
                // are not reported.
                if(Batch.Project.ActivateDocumentSeparation)
                {
                    // Evaluate split statistics from the folder.
                    this.EvaluateSplits(rootXFolder);
                }
                else 
                {
                    // Document separation is deactivated but the event will come.
                    _correctSplits = 0;
                    _wrongSplits = 0;
                    _missingSplits = 0;
                    if (Logger.IsDebugEnabled)
                    {
                        Logger.Debug("EvaluateSplits: all counters set to 0, document separation deactivated.");
                    }
                }
                // Common reporting part
                ISeparation separationInfo = Galtarix.Reporting.Integration.Reporting.CreateSeparationInfo();
                // Module specific reporting part
                separationInfo.CorrectSplits = this._correctSplits;
                separationInfo.WrongSplits = this._wrongSplits;
                separationInfo.MissingSplits = this._missingSplits;
                // The separation info carries only the three split counters set just above.
                BatchSession.EndDocumentReview(separationInfo);
                WriteLogEndDocumentReview();
            }
            catch (Exception ex)
            {
                if (Logger != null)
                {
                    Logger.Error("Error in EndDocumentReview", ex);
                }
            }
        }

        /// <summary>
        /// Sets the completed status of the documents and updates the performance data.
        /// </summary>
        internal void InternalCloseBatch(CscXFolder rootXFolder, BatchState batchState)
        {
            // Unlike the scripting methods, this has no enable check, so it runs whenever it is
            // called.
            this.SetDocumentsCompleted(batchState);
            this.Batch.UpdatePerformance(rootXFolder);
        }

        /// <summary>
        /// Evaluates statistical values.
        /// </summary>
        private void EvaluateProblemsAndFailures(ICscXFolder xFolder)
        {
            // Count documents of folder level documents
            this._batchProblems = 0;
            this._batchRuleFailures = 0;
            this._documentProblems = 0;
            this._documentRuleFailures = 0;
            this._documentsUnclassified = 0;
            this._folderProblems = 0;
            this._folderRuleFailures = 0;
            // Only the folder's own documents are counted here, and documents marked ForceValid
            // are skipped entirely, including their rule failures. For example, three documents
            // where one is ForceValid and the other two have 2 and 1 rule failures and one problem
            // give DocumentProblems 1 and DocumentRuleFailures 3.
            for (int docIndex = 0; docIndex < xFolder.DocInfos.Count; docIndex++)
            {
                if (!xFolder.DocInfos.get_ItemByIndex(docIndex).DocumentReview.ForceValid)
                {
                    if (xFolder.DocInfos.get_ItemByIndex(docIndex).DocumentReview.IsProblem)
                    {
                        this._documentProblems++;
                    }
                    // A document counts as unclassified only when its extraction class equals the
                    // empty string exactly.
                    if (xFolder.DocInfos.get_ItemByIndex(docIndex).ExtractionClass == "")
                    {
                        this._documentsUnclassified++;
                    }
                    this._documentRuleFailures += xFolder.DocInfos.get_ItemByIndex(docIndex).DocumentReview.RuleFailures.Count;
                }
            }
            // Count problems and rule failures of the subfolders
            for (int folderIndex = 0; folderIndex < xFolder.Folders.Count; folderIndex++)
            {
                // Only direct subfolders are visited, with no recursion, and ForceValid subfolders
                // are skipped just like documents.
                if (!xFolder.Folders.get_ItemByIndex(folderIndex).DocumentReview.ForceValid)
                {
                    if (xFolder.Folders.get_ItemByIndex(folderIndex).DocumentReview.IsProblem)
                    {
                        this._folderProblems++;
                    }
                    this._folderRuleFailures += xFolder.Folders.get_ItemByIndex(folderIndex).DocumentReview.RuleFailures.Count;
                }
            }
            // The root folder stands for the batch, so BatchProblems is either 0 or 1, and the
            // root's rule failures are taken without a ForceValid check.
            if (xFolder.DocumentReview.IsProblem)
            {
                this._batchProblems = 1;
            }
            this._batchRuleFailures = xFolder.DocumentReview.RuleFailures.Count;
            if (Logger.IsDebugEnabled)
            {
                Logger.Debug(string.Format(
                  "EvaluateProblemsAndFailures executed: BatchProblems = {0}, BatchRuleFailures = {1}, DocumentProblems = {2}, DocumentRuleFailures = {3}, DocumentsUnclassified = {4}, FolderProblems = {5}, FolderRuleFailures = {6}",
                    this._batchProblems,
                    this._batchRuleFailures,
                    this._documentProblems,
                    this._documentRuleFailures,
                    this._documentsUnclassified,
                    this._folderProblems,
                    this._folderRuleFailures));
            }
        }

        /// <summary>
        /// Evaluates document separation statistical values.
        /// </summary>
        private void EvaluateSplits(ICscXFolder xFolder)
        {
            this._correctSplits = 0;
            this._missingSplits = 0;
            this._wrongSplits = 0;
            // Walks every document of the tree by global index, reading the total count again on
            // each iteration.
            for (int folderDocIndex = 0; folderDocIndex < xFolder.GetTotalDocumentCount(); folderDocIndex++)
            {
                CscXDocInfo docInfo = xFolder.GetDocInfoByGlobalIndex(folderDocIndex);
                // A document with zero pages adds nothing to any counter. On the first page a
                // split flag is expected, so its presence counts as correct and its absence as
                // missing. On later pages a split flag is unexpected, so its presence counts as
                // wrong and its absence as correct. For example, a three-page document with splits
                // on pages 0 and 2 gives 2 correct and 1 wrong.
                for (int pageIndex = 0; pageIndex < docInfo.PageCount; pageIndex++)
                {
                    if (pageIndex == 0)
                    {
                        // The first page must be split in any case.
                        if (docInfo.get_OriginalSplit(pageIndex))
                        {
                            this._correctSplits++;
                        }
                        else
                        {
                            // The first page is not set as split. This may lead to wrong value counts.
                            this._missingSplits++;
                        }
                    }
                    else if (docInfo.get_OriginalSplit(pageIndex))
                    {
                        this._wrongSplits++;
                    }
                    else
                    {
                        this._correctSplits++;
                    }
                }
            }
            if (Logger.IsDebugEnabled)
            {
                Logger.Debug(string.Format("EvaluateSplits executed: CorrectSplits = {0}, MissingSplits = {1}, WrongSplits = {2}",
                    this._correctSplits,
                    this._missingSplits,
                    this._wrongSplits));
            }
        }

        /// <summary>
        /// Sets all documents to complete or not complete.
        /// </summary>
        private void SetDocumentsCompleted(BatchState batchState)
        {
            // A document is completed when the batch is Ready or Deleted, whatever its class, or
            // when the batch is Completed or Suspended and the reporting document has a non-empty
            // transformation class. Any other state, or an empty class in those two states, marks
            // it not completed. For example, a Suspended batch with one classified and one
            // unclassified document marks only the first as completed.
            List<Document> documents = this.Batch.GetDocuments();
            foreach (Document document in documents)
            {
                IDocument reportDocument = document.ReportingDocument;
                bool isCompleted = (
                  (batchState == BatchState.Ready) 
                  || (batchState == BatchState.Deleted) 
                  || (!string.IsNullOrEmpty(reportDocument.TransformationClass) && ((batchState == BatchState.Completed) || (batchState == BatchState.Suspended))));
                document.SetCompleted(isCompleted);
            }
        }

        /// <summary>
        /// Writes information about the submitted method to the log.
        /// </summary>
        private void WriteLogStartDocumentReview()
        {
            // Builds one info line of semicolon-separated name and value pairs from the current
            // counters, so it reports whatever the last evaluation left.
            string logText = "[StartDocumentReview] ";
            logText += "BatchProblems: " + this._batchProblems + ";";
            logText += "BatchRuleFailures: " + this._batchRuleFailures + ";";
            logText += "DocumentProblems: " + this._documentProblems + ";";
            logText += "DocumentRuleFailures: " + this._documentRuleFailures + ";";
            logText += "DocumentsUnclassified: " + this._documentsUnclassified + ";";
            logText += "FolderProblems: " + this._folderProblems + ";";
            logText += "FolderRuleFailures: " + this._folderRuleFailures + ";";
            this.Logger.Info(logText);
        }

        /// <summary>
        /// Writes information about the submitted method to the log.
        /// </summary>
        private void WriteLogEndDocumentReview()
        {
            // Reports the split counters as they stand after EvaluateSplits or the zeroing branch
            // in EndDocumentReview.
            string logText = "[EndDocumentReview] ";
            logText += "CorrectSplits: " + this._correctSplits + "; ";
            logText += "WrongSplits: " + this._wrongSplits + "; ";
            logText += "MissingSplits: " + this._missingSplits + "; ";
            this.Logger.Info(logText);
        }
    }
}
