namespace Galtarix.Locator.NamedEntity
{
    /// <summary>
    /// Represents the sentiment filter mode.
    /// </summary>
    public enum SentimentFilterMode
    {
        /// <summary>
        /// No filter.
        /// </summary>
        All,

        /// <summary>
        /// Highlight words with a positive sentiment.
        /// </summary>
        Positive,

        /// <summary>
        /// Highlight words with a neutral sentiment.
        /// </summary>
        Neutral,

        /// <summary>
        /// Highlight words with a negative sentiment.
        /// </summary>
        Negative,

        /// <summary>
        /// Highlight words with a sentiment withing custom minimum and maximum.
        /// </summary>
        Custom
    }
}
