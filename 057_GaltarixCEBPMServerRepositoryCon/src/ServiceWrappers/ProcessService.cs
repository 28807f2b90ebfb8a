/*
 * Forwards process calls to the TotalAgility SDK process service: two save variants, delete,
 * unlock and get. Each method opens a TotalAgilitySdkEndpointReplacer.Use scope with the location
 * from SetServiceLocation and calls the same-named base member with unchanged arguments. The
 * location is null until that setter runs.
 */
using System.ServiceModel;
using System.ServiceModel.Channels;
using Agility.Sdk.Model.Processes;
using Agility.Sdk.Model.Resources;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceWrappers
{
    public class ProcessService : TotalAgility.Sdk.ProcessService, ServiceInterfaces.IProcessService, ServiceInterfaces.IWrappingService
    {
        private string _serviceLocation;

        public ProcessService(Binding binding) : base(binding) { }

        public ProcessService()
        {
        }

        /// <summary>
        /// Returns only the identity of the saved process; SaveProcess2 below takes the same
        /// arguments but returns a SavedProcess.
        /// </summary>
        public ProcessIdentity SaveProcess(string sessionId, Process process, SaveProcessOptions saveProcessOptions)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.SaveProcess(sessionId, process, saveProcessOptions);
            }
        }

        /// <summary>
        /// Calls the base's SaveProcess2, not SaveProcess, so the richer result comes back.
        /// </summary>
        public SavedProcess SaveProcess2(string sessionId, Process process, SaveProcessOptions saveProcessOptions)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.SaveProcess2(sessionId, process, saveProcessOptions);
            }
        }

        public void DeleteProcess(string sessionId, ProcessIdentity processIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.DeleteProcess(sessionId, processIdentity);
            }
        }

        /// <summary>
        /// Forwards both identities and the force flag; the wrapper applies no lock checks of its
        /// own.
        /// </summary>
        public void UnlockProcess(string sessionId, ProcessIdentity processIdentity, ResourceIdentity resourceIdentity, bool force)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.UnlockProcess(sessionId, processIdentity, resourceIdentity, force);
            }
        }

        public Process GetProcess(string sessionId, ProcessIdentity processIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetProcess(sessionId, processIdentity);
            }
        }

        /// <summary>
        /// Stored without validation and shared by all process methods.
        /// </summary>
        public void SetServiceLocation(string serviceLocation)
        {
            _serviceLocation = serviceLocation;
        }
    }
}
