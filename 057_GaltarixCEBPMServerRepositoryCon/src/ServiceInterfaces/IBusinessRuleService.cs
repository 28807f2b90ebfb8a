/*
 * Wrapping service that lists business rule summaries through a filter and fetches one full rule
 * by its identity, both under a session id.
 */
using Agility.Sdk.Model.BusinessRules;
using Agility.Sdk.Model.Assets;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces
{
    public interface IBusinessRuleService : IWrappingService
    {
        BusinessRuleSummaryCollection GetBusinessRules(string sessionId, BusinessRuleFilter businessRuleFilter);
        BusinessRule GetBusinessRule(string sessionId, BusinessRuleIdentity businessRuleIdentity);
    }
}
