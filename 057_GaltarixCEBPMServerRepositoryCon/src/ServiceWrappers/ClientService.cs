/*
 * Forwards client-facing queries to the TotalAgility SDK client service: a compatibility object,
 * the maximum capture project size, the help URL string and a multitenancy flag. Each runs inside
 * a TotalAgilitySdkEndpointReplacer.Use scope with the location stored by SetServiceLocation,
 * which is null until that is called.
 */
using System.ServiceModel.Channels;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceWrappers
{
    internal class ClientService : TotalAgility.Sdk.ClientService, ServiceInterfaces.IClientService, ServiceInterfaces.IWrappingService
    {
        private string _serviceLocation;

        public ClientService(Binding binding) : base(binding) { }

        public ClientService()
        {
        }

        /// <summary>
        /// Takes no session id, unlike GetMaxCaptureProjectSize, yet still runs inside the same
        /// scope.
        /// </summary>
        public Agility.Sdk.Model.Client.TDCompatibility GetTDCompatibility()
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetTDCompatibility();
            }
        }

        /// <summary>
        /// Returns the base's int unchanged; no unit conversion happens here.
        /// </summary>
        public int GetMaxCaptureProjectSize(string sessionId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetMaxCaptureProjectSize(sessionId);
            }
        }

        public string GetHelpURL()
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetHelpURL();
            }
        }

        /// <summary>
        /// The bool comes straight from the base; no value is cached between calls.
        /// </summary>
        public bool IsMultitenantDeployment()
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.IsMultitenantDeployment();
            }
        }

        public void SetServiceLocation(string serviceLocation)
        {
            _serviceLocation = serviceLocation;
        }
    }
}
