using Galtarix.Reporting.Integration.Internal.AzureTransport;
using Galtarix.Reporting.Integration.Internal.Interfaces;

namespace Galtarix.Reporting.Integration.Internal
{
    public class SenderFactory
    {
        internal static ISender CreateSender(string appId, string tenantCode)
        {
            if( !TenantInformation.IsTAEnvironment )
            {
                return CreateWsaSender(appId);
            }
            else
            {
                return CreateTAEnvSender(appId, tenantCode);
            }
        }

        static private ISender CreateTAEnvSender(string appId, string tenantCode)
        {
            return new TAEnvSender(appId, TenantInformation.GetTenant(tenantCode));
        }

        static private ISender CreateWsaSender(string appId)
        {
            return new Sender(appId);
        }

    }
}
