/*
 * Wrapping service that returns separate AIProvider settings for extraction and for
 * classification, each looked up by session id.
 */
using Agility.Sdk.Model.Integration.GenerativeAI;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces
{
    public interface IAIService : IWrappingService
    {
        AIProvider GetAIProviderForExtraction(string sessionId);
        AIProvider GetAIProviderForClassification(string sessionId);
    }
}
