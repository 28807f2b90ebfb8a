// Stand-in for the maker's NLP interface library Galtarix.NLP.Interface (not in this tree), written from its callers
// (008, 021, 114): the NLP engine contract, its results, the NLP server's requests and responses, and its logger.
namespace Galtarix.NLP.Interface
{
    /// <summary>
    /// The NLP server's answer to one request, sent as JSON over its pipe: an ExtractionResponse for Entities,
    /// an ExtractSentimentResponse for Sentiment, an ErrorResponse (or nothing) for Error.
    /// </summary>
    public class NlpResponse
    {
        public ResponseType ResponseType { get; set; }

        public object Response { get; set; }
    }

    public enum ResponseType
    {
        Entities,
        Sentiment,
        Error
    }

    public class ErrorResponse
    {
        public string ErrorDescription { get; set; }
    }
}
