namespace Galtarix.DocumentReview
{
    /// <summary>
    /// A user action, as recorded for later statistics.
    /// </summary>
    public interface IAction
    {
        /// <summary>
        /// Applies the action; Undo is meant to reverse what this did.
        /// </summary>
        void Perform();
        void NotifyStatisticsManager(StatisticsManager statsManager);
        void Undo();
    }
}
