/*
 * Forwards business rule lookups (a filtered summary list and a single rule by identity) to the
 * TotalAgility SDK business rule service. Each call is wrapped in a
 * TotalAgilitySdkEndpointReplacer.Use scope built from the location that SetServiceLocation last
 * stored. That location is null until SetServiceLocation is first called.
 */
using System.ServiceModel.Channels;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceWrappers
{
    public class BusinessRuleService : TotalAgility.Sdk.BusinessRuleService, ServiceInterfaces.IBusinessRuleService, ServiceInterfaces.IWrappingService
    {
        private string _serviceLocation;

        public BusinessRuleService(Binding binding) : base(binding) { }

        public BusinessRuleService()
        {
        }

        /// <summary>
        /// The filter object goes to the base unchanged; this wrapper adds no filtering of its own.
        /// </summary>
        public Agility.Sdk.Model.BusinessRules.BusinessRuleSummaryCollection GetBusinessRules(string sessionId, Agility.Sdk.Model.BusinessRules.BusinessRuleFilter businessRuleFilter)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetBusinessRules(sessionId, businessRuleFilter);
            }
        }

        public Agility.Sdk.Model.BusinessRules.BusinessRule GetBusinessRule(string sessionId, Agility.Sdk.Model.BusinessRules.BusinessRuleIdentity businessRuleIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetBusinessRule(sessionId, businessRuleIdentity);
            }
        }

        /// <summary>
        /// Overwrites the location used by both lookup methods from their next call on.
        /// </summary>
        public void SetServiceLocation(string serviceLocation)
        {
            _serviceLocation = serviceLocation;
        }
    }
}
