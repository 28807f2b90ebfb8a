/*
 * Collects document-review statistics at two levels: batch counts (rule failures, problem flags,
 * unclassified documents) worked out by walking the folder tree when a batch is opened, and
 * session counters that callers bump as the user acts during review. BatchOpened zeroes the
 * session counters, records the user and open time, then computes the batch counts. The counter
 * methods each increment one field under a shared lock. BatchClosed stamps the close time and
 * derives the open duration. The two Get methods flatten the current field values into name-value
 * collections whose keys all share one prefix, so they can be called at any point but reflect only
 * what has run before.
 */
using System;
using System.Collections.Specialized;
using System.Security.Principal;
using Galtarix.Cascade.XDoc;

namespace Galtarix.DocumentReview
{
    public class StatisticsManager
    {
        #region Batch level stats attributes

        /// <summary>
        /// Batch-level counts; each is overwritten or reset by CalculateBatchLevelStats, so they
        /// describe the batch as it stood when BatchOpened last ran.
        /// </summary>
        int m_BatchRuleFailureCount = 0;
        int m_BatchProblemCount = 0;
        int m_FolderRuleFailureCount = 0;
        int m_FolderProblemCount = 0;
        int m_DocumentRuleFailureCount = 0;
        int m_DocumentProblemCount = 0;
        /// <summary>
        /// Counts documents whose ExtractionClass is null or empty, across the root and its direct
        /// child folders.
        /// </summary>
        int m_UnclassifiedDocumentCount = 0;

        #endregion

        #region Session level stats attributes

        /// <summary>
        /// Empty until BatchOpened fills it with the current Windows account name.
        /// </summary>
        string m_SessionUser = string.Empty;
        /// <summary>
        /// A default-constructed DateTime equals DateTime.MinValue, which BatchClosed uses to tell
        /// that no batch was opened; clearSessionLevelData does not reset either timestamp.
        /// </summary>
        DateTime m_BatchOpenedDateTime = new DateTime();
        DateTime m_BatchClosedDateTime = new DateTime();
        /// <summary>
        /// Whole seconds between open and close, set only by BatchClosed and zeroed by
        /// clearSessionLevelData.
        /// </summary>
        long m_BatchOpenDuration = 0;
        /// <summary>
        /// Session counters from here down are only incremented, each inside the oLock block of its
        /// own method, and only clearSessionLevelData sets them back to zero.
        /// </summary>
        int m_ConfidentClassesChanged = 0;
        int m_SuggestedClassesAccepted = 0;
        int m_SuggestedClassesChanged = 0;
        int m_DocumentsDeleted = 0;
        int m_DocumentsMerged = 0;
        int m_DocumentsSplit = 0;
        int m_DocumentsMoved = 0;
        int m_PagesDeleted = 0;
        int m_PagesMoved = 0;
        int m_DocumentsForced = 0;
        int m_DocumentsUnForced = 0;
        int m_DocumentsRejected = 0;
        int m_DocumentsUnRejected = 0;
        int m_PagesRotated = 0;
        int m_PagesCopied = 0;
        int m_DocumentsCopied = 0;

        #endregion

        #region Batch level stats constants

        /// <summary>
        /// Prepended to every key name below, so each published key has the form prefix + name,
        /// e.g. the prefix followed by "BatchProblemCount".
        /// </summary>
        const string DOCUMENT_REVIEW_STATS_PREFIX = "KTM.Statistics.DocumentReview.";
        const string BATCH_RULE_FAILURE_COUNT = "BatchRuleFailureCount";
        const string BATCH_PROBLEM_COUNT = "BatchProblemCount";
        const string FOLDER_RULE_FAILURE_COUNT = "FolderRuleFailureCount";
        const string FOLDER_PROBLEM_COUNT = "FolderProblemCount";
        const string DOCUMENT_RULE_FAILURE_COUNT = "DocumentRuleFailureCount";
        const string DOCUMENT_PROBLEM_COUNT = "DocumentProblemCount";
        const string UNCLASSIFIED_DOCUMENT_COUNT = "UnclassifiedDocumentCount";

        #endregion

        #region Session level stats constants

        /// <summary>
        /// Key names for the session collection, paired one to one with the session fields in
        /// GetSessionStatistics.
        /// </summary>
        const string SESSION_USER = "User";
        const string BATCH_OPENED_DATETIME = "BatchOpenedDateTime";
        const string BATCH_CLOSED_DATETIME = "BatchClosedDateTime";
        const string BATCH_OPEN_DURATION = "BatchOpenDuration";
        const string CONFIDENT_CLASSES_CHANGED = "ConfidentClassesChanged";
        const string SUGGESTED_CLASSES_CHANGED = "SuggestedClassesChanged";
        const string SUGGESTED_CLASSES_ACCEPTED = "SuggestedClassesAccepted";
        const string DOCUMENTS_DELETED = "DocumentsDeleted";
        const string DOCUMENTS_MERGED = "DocumentsMerged";
        const string DOCUMENTS_SPLIT = "DocumentsSplit";
        const string DOCUMENTS_MOVED = "DocumentsMoved";
        const string PAGES_DELETED = "PagesDeleted";
        const string PAGES_MOVED = "PagesMoved";
        const string DOCUMENTS_FORCED = "DocumentsForced";
        const string DOCUMENTS_UNFORCED = "DocumentsUnForced";
        const string DOCUMENTS_REJECTED = "DocumentsRejected";
        const string DOCUMENTS_UNREJECTED = "DocumentsUnRejected";
        const string PAGES_ROTATED = "PagesRotated";
        const string PAGES_COPIED = "PagesCopied";
        const string DOCUMENTS_COPIED = "DocumentsCopied";

        #endregion

        /// <summary>
        /// Both collections are created once and reused: each Get call clears and refills the same
        /// instance, so a caller holding an earlier result sees it replaced.
        /// </summary>
        NameValueCollection m_BatchStatistics;
        NameValueCollection m_SessionStatistics;

        public StatisticsManager()
        {
            m_BatchStatistics = new NameValueCollection();
            m_SessionStatistics = new NameValueCollection();
        }

        /// <summary>
        /// Counts problems and rule failures for the root folder, for each direct child folder, and
        /// for documents in the root and in those child folders; folders nested deeper than one
        /// level are not visited here. Example: root has two documents with 1 and 0 rule failures
        /// and one child folder holds three documents with 2 each, giving a
        /// DocumentRuleFailureCount of 1 + 0 + 6 = 7.
        /// </summary>
        void CalculateBatchLevelStats(CscXFolder XFolder)
        {
            // Batch level stats
            // Batch rule failures
            m_BatchRuleFailureCount = XFolder.DocumentReview.RuleFailures.Count;
            // Batch isProblem flag
            if (XFolder.DocumentReview.IsProblem)
            {
                // The root is a single folder, so this count is only ever 0 or 1.
                m_BatchProblemCount = 1;
            }
            else
            {
                m_BatchProblemCount = 0;
            }

            // Reset before the loops because they accumulate with ++ and +=; without it a second
            // BatchOpened on the same instance would add onto the previous batch's totals.
            m_UnclassifiedDocumentCount = 0;

            // Loop through all the folders
            m_FolderRuleFailureCount = 0;
            m_FolderProblemCount = 0;
            m_DocumentRuleFailureCount = 0;
            m_DocumentProblemCount = 0;

            // Each child folder contributes one to the problem count if flagged and all of its
            // rule failures to the folder total, then its documents are tallied into the shared
            // document totals.
            for (int iFolderCount = 0; iFolderCount < XFolder.Folders.Count; iFolderCount++)
            {
                // Folder problem count
                if (XFolder.Folders[iFolderCount].DocumentReview.IsProblem)
                {
                    m_FolderProblemCount++;
                }
                // Folder rule failures
                m_FolderRuleFailureCount += XFolder.Folders[iFolderCount].DocumentReview.RuleFailures.Count;

                // Loop through all the document in each folders
                for (int iDocCount = 0; iDocCount < XFolder.Folders[iFolderCount].DocInfos.Count; iDocCount++)
                {
                    // Doc problem count
                    if (XFolder.Folders[iFolderCount].DocInfos[iDocCount].DocumentReview.IsProblem)
                    {
                        m_DocumentProblemCount++;
                    }
                    // Doc rule failures
                    m_DocumentRuleFailureCount += XFolder.Folders[iFolderCount].DocInfos[iDocCount].DocumentReview.RuleFailures.Count;

                    // Unclassified doc count
                    if (string.IsNullOrEmpty(XFolder.Folders[iFolderCount].DocInfos[iDocCount].ExtractionClass))
                    {
                        // A null or empty ExtractionClass both count as unclassified.
                        m_UnclassifiedDocumentCount++;
                    }
                }
            }
            
            // Loop through all the document in root folders
            for (int iDocCount = 0; iDocCount < XFolder.DocInfos.Count; iDocCount++)
            {
                // Doc problem count
                if (XFolder.DocInfos[iDocCount].DocumentReview.IsProblem)
                {
                    // Documents sitting directly in the root are tallied with the same three rules
                    // into the same totals as documents in child folders.
                    m_DocumentProblemCount++;
                }
                // Doc rule failures
                m_DocumentRuleFailureCount += XFolder.DocInfos[iDocCount].DocumentReview.RuleFailures.Count;

                // Unclassified doc count
                if (string.IsNullOrEmpty(XFolder.DocInfos[iDocCount].ExtractionClass))
                {
                    m_UnclassifiedDocumentCount++;
                }
            }
        }

        /// <summary>
        /// This method is used to make the initializations when batch is open
        /// </summary>
        /// <param name="XFolder"></param>
        public void BatchOpened(CscXFolder XFolder)
        {
            // Clear all the session level stats and their associated variables to get ready for new session
            clearSessionLevelData();
            m_SessionUser = WindowsIdentity.GetCurrent().Name;
            // Local time, so the duration computed in BatchClosed is a difference of two local
            // timestamps.
            m_BatchOpenedDateTime = DateTime.Now;

            // Batch counts are computed only here; changes made during review are not reflected
            // until BatchOpened runs again.
            CalculateBatchLevelStats(XFolder);
        }

        /// <summary>
        /// This method will clear all the session level data
        /// </summary>
        private void clearSessionLevelData()
        {
            // Session level stats
            m_SessionUser = string.Empty;
            // Session timestamps are left alone here; BatchOpened sets the open time right after
            // this call, and the close time keeps its earlier value until BatchClosed runs.
            m_BatchOpenDuration = 0;

            // Task level stats
            m_ConfidentClassesChanged = 0;
            m_SuggestedClassesAccepted = 0;
            m_SuggestedClassesChanged = 0;
            m_DocumentsDeleted = 0;
            m_DocumentsMerged = 0;
            m_DocumentsSplit = 0;
            m_DocumentsMoved = 0;
            m_PagesDeleted = 0;
            m_PagesMoved = 0;
            m_DocumentsForced = 0;
            m_DocumentsUnForced = 0;
            m_DocumentsRejected = 0;
            m_DocumentsUnRejected = 0;
            m_PagesRotated = 0;
            m_PagesCopied = 0;
            m_DocumentsCopied = 0;
        }

        /// <summary>
        /// This method is used to make the close activity when batch is closed
        /// </summary>
        public void BatchClosed()
        {
            // Recorded even when no batch was opened, in which case the duration below is forced
            // to zero.
            m_BatchClosedDateTime = DateTime.Now;
            // Calculate batch open duration only if datetime is not the default value
            if (DateTime.MinValue == m_BatchOpenedDateTime)
            {
                m_BatchOpenDuration = 0;
            }
            else
            {
                // Convert.ToInt64 rounds the fractional seconds to the nearest whole number, ties
                // to even. Example: opened at 10:00:00 and closed at 10:02:30.4 gives TotalSeconds
                // 150.4, stored as 150.
                m_BatchOpenDuration = Convert.ToInt64((m_BatchClosedDateTime - m_BatchOpenedDateTime).TotalSeconds);
            }
        }

        /// <summary>
        /// Static, so one lock is shared by every StatisticsManager instance, and increments on
        /// different instances wait on each other.
        /// </summary>
        private static readonly object oLock = new object();
        /// <summary>
        /// Each counter method below follows the same pattern: take oLock, add one to its session
        /// field, and leave it to GetSessionStatistics to publish the value.
        /// </summary>
        public void ConfidentClassChanged()
        {
            lock (oLock)
            {
                m_ConfidentClassesChanged++;
            }
        }

        public void SuggestedClassChanged()
        {
            lock (oLock)
            {
                m_SuggestedClassesChanged++;
            }
        }

        public void SuggestedClassAccepted()
        {
            lock (oLock)
            {
                m_SuggestedClassesAccepted++;
            }
        }

        /// <summary>
        /// Counter for the number of documents deleted in this session
        /// </summary>
        public void DocumentDeleted()
        {
            lock (oLock)
            {
                m_DocumentsDeleted++;
            }
        }

        /// <summary>
        /// Counter for the number of documents merged in this session
        /// </summary>
        public void DocumentsMerged()
        {
            lock (oLock)
            {
                m_DocumentsMerged++;
            }
        }

        /// <summary>
        /// Counter for the number of documents moved in this session
        /// </summary>
        public void DocumentMoved()
        {
            lock (oLock)
            {
                m_DocumentsMoved++;
            }
        }

        /// <summary>
        /// Adds one per call no matter how many documents the split produced.
        /// </summary>
        public void DocumentSplit()
        {
            lock (oLock)
            {
                m_DocumentsSplit++;
            }
        }

        /// <summary>
        /// Counter for the number of pages deleted in this session
        /// </summary>
        public void PageDeleted()
        {
            lock (oLock)
            {
                m_PagesDeleted++;
            }
        }

        /// <summary>
        /// Counter for the number of pages moved in this session
        /// </summary>
        public void PageMoved()
        {
            lock (oLock)
            {
                m_PagesMoved++;
            }
        }

        /// <summary>
        /// Counter for the number of documents forced in this session
        /// </summary>
        public void DocumentForced()
        {
            lock (oLock)
            {
                m_DocumentsForced++;
            }
        }

        /// <summary>
        /// Counter for the number of documents un-forced in this session
        /// </summary>
        public void DocumentUnForced()
        {
            lock (oLock)
            {
                m_DocumentsUnForced++;
            }
        }

        /// <summary>
        /// Counter for the number of documents rejected in this session
        /// </summary>
        public void DocumentRejected()
        {
            lock (oLock)
            {
                m_DocumentsRejected++;
            }
        }

        /// <summary>
        /// Counter for the number of documents un-rejected in this session
        /// </summary>
        public void DocumentUnRejected()
        {
            lock (oLock)
            {
                m_DocumentsUnRejected++;
            }
        }

        /// <summary>
        /// Counter for the number of pages rotated in this session
        /// </summary>
        public void PageRotated()
        {
            lock (oLock)
            {
                m_PagesRotated++;
            }
        }

        /// <summary>
        /// Counter for the number of pages copied in this session
        /// </summary>
        public void PageCopied()
        {
            lock (oLock)
            {
                m_PagesCopied++;
            }
        }

        /// <summary>
        /// Counter for the number of batches' documents copied in this session
        /// </summary>
        public void DocumentCopied()
        {
            lock (oLock)
            {
                m_DocumentsCopied++;
            }
        }

        /// <summary>
        /// Builds the batch collection from the values CalculateBatchLevelStats left; before any
        /// BatchOpened call all seven report "0".
        /// </summary>
        public NameValueCollection GetBatchStatistics()
        {
            // NameValueCollection.Add appends to an existing key rather than replacing it, so
            // without this Clear a second call would return values such as "3,3" for each key.
            m_BatchStatistics.Clear();

            m_BatchStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + BATCH_RULE_FAILURE_COUNT, m_BatchRuleFailureCount.ToString());
            m_BatchStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + BATCH_PROBLEM_COUNT, m_BatchProblemCount.ToString());
            m_BatchStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + FOLDER_RULE_FAILURE_COUNT, m_FolderRuleFailureCount.ToString());
            m_BatchStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + FOLDER_PROBLEM_COUNT, m_FolderProblemCount.ToString());
            m_BatchStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + DOCUMENT_RULE_FAILURE_COUNT, m_DocumentRuleFailureCount.ToString());
            m_BatchStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + DOCUMENT_PROBLEM_COUNT, m_DocumentProblemCount.ToString());
            m_BatchStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + UNCLASSIFIED_DOCUMENT_COUNT, m_UnclassifiedDocumentCount.ToString());

            return m_BatchStatistics;
        }

        /// <summary>
        /// Emits twenty entries, one per session field, reading the counters without taking oLock.
        /// </summary>
        public NameValueCollection GetSessionStatistics()
        {
            // Clear the collection so it doesn't accumulate stats from different batches and sessions.
            m_SessionStatistics.Clear();

            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + SESSION_USER, m_SessionUser);
            // DateTime.ToString() formats with the current culture; before BatchOpened or
            // BatchClosed has run, the value is the default DateTime.
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + BATCH_OPENED_DATETIME, m_BatchOpenedDateTime.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + BATCH_CLOSED_DATETIME, m_BatchClosedDateTime.ToString());
            // Stays "0" until BatchClosed has run after a BatchOpened in the same session.
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + BATCH_OPEN_DURATION, m_BatchOpenDuration.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + CONFIDENT_CLASSES_CHANGED, m_ConfidentClassesChanged.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + SUGGESTED_CLASSES_CHANGED, m_SuggestedClassesChanged.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + SUGGESTED_CLASSES_ACCEPTED, m_SuggestedClassesAccepted.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + DOCUMENTS_DELETED, m_DocumentsDeleted.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + DOCUMENTS_MERGED, m_DocumentsMerged.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + DOCUMENTS_SPLIT, m_DocumentsSplit.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + DOCUMENTS_MOVED, m_DocumentsMoved.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + PAGES_DELETED, m_PagesDeleted.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + PAGES_MOVED, m_PagesMoved.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + DOCUMENTS_FORCED, m_DocumentsForced.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + DOCUMENTS_UNFORCED, m_DocumentsUnForced.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + DOCUMENTS_REJECTED, m_DocumentsRejected.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + DOCUMENTS_UNREJECTED, m_DocumentsUnRejected.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + PAGES_ROTATED, m_PagesRotated.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + PAGES_COPIED, m_PagesCopied.ToString());
            m_SessionStatistics.Add(DOCUMENT_REVIEW_STATS_PREFIX + DOCUMENTS_COPIED, m_DocumentsCopied.ToString());

            // Same instance on every call, refilled each time rather than copied.
            return m_SessionStatistics;
        }
    }
}
