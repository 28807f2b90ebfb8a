namespace Galtarix.Capture.Backend.Batch
{
    /// <summary>
    /// Represents column alignment variants.
    /// </summary>
    public enum ColumnAlignment
    {
        /// <summary>
        /// Column's text is left-aligned.
        /// </summary>
        Left,

        /// <summary>
        /// Column's text is right-aligned.
        /// </summary>
        Right,

        /// <summary>
        /// Column's text is centered.
        /// </summary>
        Center,

        /// <summary>
        /// No alignment given (a column that is not one of the list's).
        /// </summary>
        NotGiven
    }
}
