/*
 * Wrapping service that lists the OCR providers for a session and fetches one provider for
 * extraction by its identity.
 */
using Agility.Sdk.Model.Integration.OCR;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces
{
    public interface IOcrService : IWrappingService
    {
        OCRProviderCollection GetOCRProviders(string sessionId);
        OCRProvider GetOCRProviderForExtraction(string sessionId, OCRProviderIdentity ocrProviderIdentity);
    }
}
