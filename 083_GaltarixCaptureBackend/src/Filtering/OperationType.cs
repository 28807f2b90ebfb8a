namespace Galtarix.Capture.Backend.Filtering
{
    /// <summary>
    /// Represent operation types.
    /// </summary>
    public enum OperationType
    {
        /// <summary>
        /// String operation type
        /// </summary>
        StringOperation,

        /// <summary>
        /// Bool operation type.
        /// </summary>
        BoolOperation,

        /// <summary>
        /// Int operation type.
        /// </summary>
        IntOperation,

        /// <summary>
        /// Equality operation type.
        /// </summary>
        EqualityOperation,

        /// <summary>
        /// Date operation type.
        /// </summary>
        DateOperation
    }
}
