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
