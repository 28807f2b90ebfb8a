/*
 * Picks the ISender for an application. Outside a TA environment, as reported by
 * TenantInformation.IsTAEnvironment, it returns a Sender built from the appId alone. Inside one,
 * it returns a TAEnvSender bound to the tenant looked up from tenantCode and environmentName.
 */
using Galtarix.Reporting.Integration.Internal.AzureTransport;
using Galtarix.Reporting.Integration.Internal.Interfaces;

namespace Galtarix.Reporting.Integration.Internal
{
    public class SenderFactory
    {
        internal static ISender CreateSender(string appId, string tenantCode, string environmentName)
        {
            if( !TenantInformation.IsTAEnvironment )
            {
                return CreateWsaSender(appId);
            }
            else
            {
                return CreateTAEnvSender(appId, tenantCode, environmentName);
            }
        }

        static private ISender CreateTAEnvSender(string appId, string tenantCode, string environmentName)
        {
            return new TAEnvSender(appId, TenantInformation.GetTenant(tenantCode, environmentName));
        }

        static private ISender CreateWsaSender(string appId)
        {
            return new Sender(appId);
        }

    }
}
