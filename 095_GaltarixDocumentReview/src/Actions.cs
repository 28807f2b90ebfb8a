/*
 * Keeps a last-in-first-out record of review actions, shared across the process, and counts each
 * action in a StatisticsManager when it is performed. ActionManager.Perform runs the action's
 * Perform, then has the action report itself to the current statistics through
 * NotifyStatisticsManager, then pushes it. Undo pops the newest action and runs only that action's
 * Undo. Every action class here derives from ReviewAction, whose Perform and Undo do nothing. The
 * subclasses therefore differ only in which StatisticsManager counter they call, and some also
 * keep the document index, class or reason they concern.
 */
namespace Galtarix.DocumentReview
{
    /// <summary>
    /// The operator's actions in the review, recorded for the session's statistics: the batch editing has already
    /// made the edit when one is performed, so performing or undoing it changes nothing in the batch.
    /// </summary>
    public static class ActionManager
    {
        /// <summary>
        /// Static, so every review in the process shares one history. The newest action sits on
        /// top, and Undo takes that one.
        /// </summary>
        private static readonly System.Collections.Generic.Stack<IAction> _performed = new System.Collections.Generic.Stack<IAction>();
        /// <summary>
        /// Starts with its own instance, so Perform can count actions before a batch's statistics
        /// are assigned.
        /// </summary>
        private static StatisticsManager _statisticsManager = new StatisticsManager();

        /// <summary>The statistics of the batch open in the review.</summary>
        public static StatisticsManager StatisticsManager
        {
            get { return _statisticsManager; }
            // Replacing the manager does not clear _performed, so Undo can still reach actions
            // that were counted in the previous manager.
            set { _statisticsManager = value; }
        }

        /// <summary>Performs an action, counts it in the statistics and keeps it for Undo.</summary>
        public static void Perform(IAction action)
        {
            // If the action's Perform throws, the next two steps are skipped, so the action is
            // neither counted nor kept for Undo.
            action.Perform();
            action.NotifyStatisticsManager(_statisticsManager);
            // Pushed only after counting, so every action on the stack has been counted exactly
            // once by this method.
            _performed.Push(action);
        }

        /// <summary>Undoes the last action performed; false when there is none.</summary>
        public static bool Undo()
        {
            if (_performed.Count == 0) return false;
            // The statistics are not touched here, so a count made by Perform stays after Undo.
            _performed.Pop().Undo();
            return true;
        }
    }

    /// <summary>A recorded review action: what it counts in the statistics.</summary>
    public abstract class ReviewAction : IAction
    {
        /// <summary>
        /// No subclass here overrides Perform or Undo, so both stay empty for every recorded
        /// action.
        /// </summary>
        public virtual void Perform()
        {
        }

        /// <summary>
        /// Each subclass calls one counter of the manager. For the class change, IsSuggestedClass
        /// decides which counter.
        /// </summary>
        public abstract void NotifyStatisticsManager(StatisticsManager statsManager);

        public virtual void Undo()
        {
        }
    }

    public class DocumentClassChangedAction : ReviewAction
    {
        /// <summary>
        /// The index and both class names are stored with the action, but only IsSuggestedClass
        /// affects what gets counted.
        /// </summary>
        public DocumentClassChangedAction(int globalIndex, string newClassName, string oldClassName, bool isSuggestedClass)
        {
            GlobalIndex = globalIndex;
            NewClassName = newClassName;
            OldClassName = oldClassName;
            IsSuggestedClass = isSuggestedClass;
        }

        public int GlobalIndex { get; private set; }
        public string NewClassName { get; private set; }
        public string OldClassName { get; private set; }
        public bool IsSuggestedClass { get; private set; }

        /// <summary>A suggested class that the operator replaced counts apart from a confident one.</summary>
        public override void NotifyStatisticsManager(StatisticsManager statsManager)
        {
            // True calls SuggestedClassChanged and false calls ConfidentClassChanged; NewClassName
            // and OldClassName play no part in the count.
            if (IsSuggestedClass) statsManager.SuggestedClassChanged();
            else statsManager.ConfidentClassChanged();
        }
    }

    public class DocumentClassConfirmedAction : ReviewAction
    {
        public DocumentClassConfirmedAction(int globalIndex, string className)
        {
            GlobalIndex = globalIndex;
            ClassName = className;
        }

        public int GlobalIndex { get; private set; }
        public string ClassName { get; private set; }

        /// <summary>
        /// Confirming counts as accepting a suggestion, whatever ClassName holds.
        /// </summary>
        public override void NotifyStatisticsManager(StatisticsManager statsManager) { statsManager.SuggestedClassAccepted(); }
    }

    public class DocumentRejectedAction : ReviewAction
    {
        public DocumentRejectedAction(int globalIndex, string rejectionReason)
        {
            GlobalIndex = globalIndex;
            RejectionReason = rejectionReason;
        }

        public int GlobalIndex { get; private set; }
        /// <summary>
        /// The reason is kept with the action but is not passed to the statistics.
        /// </summary>
        public string RejectionReason { get; private set; }

        public override void NotifyStatisticsManager(StatisticsManager statsManager) { statsManager.DocumentRejected(); }
    }

    public class DocumentUnRejectedAction : ReviewAction
    {
        public DocumentUnRejectedAction(int globalIndex)
        {
            GlobalIndex = globalIndex;
        }

        public int GlobalIndex { get; private set; }

        /// <summary>
        /// Counted through its own counter rather than by lowering the DocumentRejected count.
        /// </summary>
        public override void NotifyStatisticsManager(StatisticsManager statsManager) { statsManager.DocumentUnRejected(); }
    }

    /// <summary>
    /// The actions from here on carry no data. Each only adds to one counter, so the statistics
    /// never learn which document or page was involved.
    /// </summary>
    public class DocumentDeletedAction : ReviewAction
    {
        public override void NotifyStatisticsManager(StatisticsManager statsManager) { statsManager.DocumentDeleted(); }
    }

    public class DocumentForcedAction : ReviewAction
    {
        public override void NotifyStatisticsManager(StatisticsManager statsManager) { statsManager.DocumentForced(); }
    }

    public class DocumentUnForcedAction : ReviewAction
    {
        public override void NotifyStatisticsManager(StatisticsManager statsManager) { statsManager.DocumentUnForced(); }
    }

    public class DocumentMergedAction : ReviewAction
    {
        public override void NotifyStatisticsManager(StatisticsManager statsManager) { statsManager.DocumentsMerged(); }
    }

    public class DocumentMovedAction : ReviewAction
    {
        public override void NotifyStatisticsManager(StatisticsManager statsManager) { statsManager.DocumentMoved(); }
    }

    public class DocumentSplitAction : ReviewAction
    {
        public override void NotifyStatisticsManager(StatisticsManager statsManager) { statsManager.DocumentSplit(); }
    }

    public class PageCopiedAction : ReviewAction
    {
        public override void NotifyStatisticsManager(StatisticsManager statsManager) { statsManager.PageCopied(); }
    }

    public class PageDeletedAction : ReviewAction
    {
        public override void NotifyStatisticsManager(StatisticsManager statsManager) { statsManager.PageDeleted(); }
    }

    public class PageMovedAction : ReviewAction
    {
        public override void NotifyStatisticsManager(StatisticsManager statsManager) { statsManager.PageMoved(); }
    }

    public class PageRotatedAction : ReviewAction
    {
        public override void NotifyStatisticsManager(StatisticsManager statsManager) { statsManager.PageRotated(); }
    }
}
