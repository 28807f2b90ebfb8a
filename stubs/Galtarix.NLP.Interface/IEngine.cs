// Stand-in for the maker's NLP interface library Galtarix.NLP.Interface (not in this tree), written from its callers
// (008, 021, 114): the NLP engine contract, its results, the NLP server's requests and responses, and its logger.
using System;

namespace Galtarix.NLP.Interface
{
    /// <summary>
    /// An NLP engine session: named entities and the sentiment of a text.
    /// </summary>
    public interface IEngine : IDisposable
    {
        ExtractionResponse ExtractNamedEntities(string text);

        ExtractSentimentResponse GetTextSentiment(string text);
    }
}
