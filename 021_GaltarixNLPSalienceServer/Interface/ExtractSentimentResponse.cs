namespace Galtarix.NLP.Interface
{
    public class ExtractSentimentResponse
    {
        public TextSentiment TextSentiment { get; set; }
    }

    public class TextSentiment
    {
        /// <summary>
        /// Below 0 negative, above 0 positive, 0 neutral.
        /// </summary>
        public double Sentiment { get; set; }
    }
}
