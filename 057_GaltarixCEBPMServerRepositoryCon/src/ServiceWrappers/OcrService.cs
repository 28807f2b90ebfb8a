/*
 * Forwards OCR provider queries to the TotalAgility SDK OCR service, listing providers for a
 * session or fetching one provider for extraction. Each call runs inside a
 * TotalAgilitySdkEndpointReplacer.Use scope built from the location set by SetServiceLocation,
 * which is null until that is called.
 */
using System.ServiceModel.Channels;
using Agility.Sdk.Model.Integration.OCR;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceWrappers
{
    public class OcrService : TotalAgility.Sdk.OCRService, ServiceInterfaces.IOcrService, ServiceInterfaces.IWrappingService
    {
        private string _serviceLocation;
        public OcrService(Binding binding) : base(binding) { }
        public OcrService() { }

        /// <summary>
        /// The stored value is read by both provider methods at call time.
        /// </summary>
        public void SetServiceLocation(string serviceLocation)
        {
            _serviceLocation = serviceLocation;
        }

        public OCRProviderCollection GetOCRProviders(string sessionId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetOCRProviders(sessionId);
            }
        }

        /// <summary>
        /// The provider identity passes through unchanged.
        /// </summary>
        public OCRProvider GetOCRProviderForExtraction(string sessionId, OCRProviderIdentity ocrProviderIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetOCRProviderForExtraction(sessionId, ocrProviderIdentity);
            }
        }
    }
}
