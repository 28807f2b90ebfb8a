/*
 * Client-side server queries, of which only GetMaxCaptureProjectSize takes a session id.
 */
using Agility.Sdk.Model.Client;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces
{
    public interface IClientService : IWrappingService
    {
        TDCompatibility GetTDCompatibility();
        int GetMaxCaptureProjectSize(string sessionId);
        string GetHelpURL();
        bool IsMultitenantDeployment();
    }
}
