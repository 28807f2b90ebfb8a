using System;
using Galtarix.NLP.Interface;

namespace Galtarix.NLP.Salience
{
    /// <summary>
    /// The engine that EngineFactory hands out when Salience could not be created: every request fails with the
    /// reason, so that the caller learns it.
    /// </summary>
    public class DummyEngine : IEngine
    {
        private readonly Exception _creationError;

        public DummyEngine(Exception creationError)
        {
            _creationError = creationError;
        }

        public ExtractionResponse ExtractNamedEntities(string text)
        {
            throw NotAvailable();
        }

        public ExtractSentimentResponse GetTextSentiment(string text)
        {
            throw NotAvailable();
        }

        public void Dispose()
        {
        }

        private Exception NotAvailable()
        {
            return new InvalidOperationException(_creationError.Message, _creationError);
        }
    }
}
