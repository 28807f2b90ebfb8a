/*
 * Wraps the SDK AI service. Each provider lookup runs the base call inside the scope returned by
 * TotalAgilitySdkEndpointReplacer.Use for the stored service location, and that scope is disposed
 * after the base call returns or throws.
 */
using System.Diagnostics.CodeAnalysis;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Configuration;
using System.ServiceModel.Description;

using Agility.Sdk.Model.Integration.GenerativeAI;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
using TotalAgility.Sdk;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceWrappers
{
    // Uses TotalAgility.Sdk.AIService
    public class AIService : TotalAgility.Sdk.AIService, IWrappingService, IAIService
    {
        /// <summary>
        /// Set only by SetServiceLocation; stays null if that method is never called before a
        /// lookup.
        /// </summary>
        private string _serviceLocation;

        public AIService(System.ServiceModel.Channels.Binding binding)
            : base(binding)
        {
        }

        public AIService() : base()
        {
        }

        /// <summary>
        /// The provider is returned from inside the using block, so the scope stays active for the
        /// whole base call.
        /// </summary>
        public AIProvider GetAIProviderForExtraction(string sessionId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetAIProviderForExtraction(sessionId);
            }
        }

        public AIProvider GetAIProviderForClassification(string sessionId)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetAIProviderForClassification(sessionId);
            }
        }

        public void SetServiceLocation(string serviceLocation)
        {
            _serviceLocation = serviceLocation;
        }
    }
}
