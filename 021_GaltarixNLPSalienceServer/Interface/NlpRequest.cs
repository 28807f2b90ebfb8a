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
