// Stand-in for the maker's NLP interface library Galtarix.NLP.Interface (not in this tree), written from its callers
// (008, 021, 114): the NLP engine contract, its results, the NLP server's requests and responses, and its logger.
namespace Galtarix.NLP.Interface
{
    /// <summary>
    /// One request to the NLP server, sent as JSON over its pipe.
    /// </summary>
    public class NlpRequest
    {
        public NlpRequestType RequestType { get; set; }

        /// <summary>
        /// The request's data: for ExtractEntities and GetTextSentiment, the text.
        /// </summary>
        public object Request { get; set; }
    }

    public enum NlpRequestType
    {
        ExtractEntities,
        GetTextSentiment,
        Terminate
    }
}
