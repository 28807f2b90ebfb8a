// Stand-in for the maker's NLP interface library Galtarix.NLP.Interface (not in this tree), written from its callers
// (008, 021, 114): the NLP engine contract, its results, the NLP server's requests and responses, and its logger.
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
