/*
 * Declares process operations (save, delete, unlock and fetch), each taking a session id first,
 * plus the service location setter inherited from IWrappingService.
 */
using Agility.Sdk.Model.Processes;
using Agility.Sdk.Model.Resources;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces
{
    public interface IProcessService : IWrappingService
    {
        ProcessIdentity SaveProcess(string sessionId, Process process, SaveProcessOptions saveProcessOptions);

        /// <summary>
        /// Takes the same inputs as SaveProcess but returns a SavedProcess rather than a
        /// ProcessIdentity.
        /// </summary>
        SavedProcess SaveProcess2(string sessionId ,Process process, SaveProcessOptions saveProcessOptions);

        void DeleteProcess(string sessionId, ProcessIdentity processIdentity);

        void UnlockProcess(string sessionId, ProcessIdentity processIdentity, ResourceIdentity resourceIdentity, bool force);

        Process GetProcess(string sessionId, ProcessIdentity processIdentity);
    }
}
