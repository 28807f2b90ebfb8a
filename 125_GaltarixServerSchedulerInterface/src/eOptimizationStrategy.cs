namespace Galtarix.Server.Scheduler.Interface
{
    /// <summary>
    /// Members start at 1, so a default or zero value matches no named strategy and needs checking
    /// wherever one is read.
    /// </summary>
    public enum eOptimizationStrategy
    {
        /// <summary>
        /// Automatic optimization
        /// </summary>
        Automatic = 1,

        /// <summary>
        /// Optimization for large batches
        /// </summary>
        LargeBatches = 2,

        /// <summary>
        /// Optimization for many documents
        /// </summary>
        ManyDocuments = 3,

        /// <summary>
        /// Optimization for large documents
        /// </summary>
        LargeDocuments = 4
    }
}
