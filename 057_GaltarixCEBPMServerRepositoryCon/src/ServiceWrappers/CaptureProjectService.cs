/*
 * Forwards capture project calls to the TotalAgility SDK capture project service. These cover
 * version lists, locking, reading project definitions and information, saving projects, training
 * sets and benchmark sets, and downloading zip and training set streams. Each method opens a
 * TotalAgilitySdkEndpointReplacer.Use scope with the stored location, calls the same-named base
 * member and disposes the scope on return or exception. The location comes only from
 * SetServiceLocation and is null before that. The wrapper keeps no lock state, so pairing
 * LockProject with UnlockProject or ForceUnlockProject is up to the caller.
 */
using System.IO;
using System.ServiceModel.Channels;
using Agility.Sdk.Model.Capture;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceWrappers
{
    internal class CaptureProjectService : TotalAgility.Sdk.CaptureProjectService, ServiceInterfaces.ICaptureProjectService, ServiceInterfaces.IWrappingService
    {
        private string _serviceLocation;

        public CaptureProjectService(Binding binding) : base(binding) { }

        public CaptureProjectService()
        {
        }

        public VersionCollection GetProjectVersions(string sessionId, ProjectIdentity projectIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetProjectVersions(sessionId, projectIdentity);
            }
        }

        /// <summary>
        /// Takes no session id; whatever the base needs travels inside projectData.
        /// </summary>
        public void SaveCaptureProject(ProjectData projectData)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.SaveCaptureProject(projectData);
            }
        }

        /// <summary>
        /// Locks only through the base; nothing here records the lock for a later unlock.
        /// </summary>
        public void LockProject(string sessionId, ProjectIdentity projectIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.LockProject(sessionId, projectIdentity);
            }
        }

        public void UnlockProject(string sessionId, ProjectIdentity projectIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.UnlockProject(sessionId, projectIdentity);
            }
        }

        /// <summary>
        /// Calls the base's forced variant instead of the plain UnlockProject.
        /// </summary>
        public void ForceUnlockProject(string sessionId, ProjectIdentity projectIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.ForceUnlockProject(sessionId, projectIdentity);
            }
        }

        /// <summary>
        /// The scope closes as soon as the base returns the Stream, so reads the caller makes later
        /// run outside it.
        /// </summary>
        public Stream GetProjectFolderZip(string sessionId, ProjectIdentity projectIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetProjectFolderZip(sessionId, projectIdentity);
            }
        }

        public ProjectDefinition GetCaptureProject(string sessionId, ProjectIdentity projectIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetCaptureProject(sessionId, projectIdentity);
            }
        }

        public ProjectInfo GetProjectInformation(string sessionId, ProjectIdentity projectIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetProjectInformation(sessionId, projectIdentity);
            }
        }

        /// <summary>
        /// getProjectDetails is forwarded as given and decides nothing in this wrapper.
        /// </summary>
        public ProjectInfoCollection GetProjectInformationCollection(string sessionId, bool getProjectDetails)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetProjectInformationCollection(sessionId, getProjectDetails);
            }
        }

        /// <summary>
        /// Like SaveCaptureProject, it takes no session id outside the data object.
        /// </summary>
        public void SaveTrainingSets(TrainingSetData trainingSetData)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.SaveTrainingSets(trainingSetData);
            }
        }
		
		/// <summary>
		/// Takes the benchmark data object alone, with no separate session id.
		/// </summary>
		public void SaveBenchmarkSet(BenchmarkSetData benchmarkSetData)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.SaveBenchmarkSet(benchmarkSetData);
            }
        }

        /// <summary>
        /// As with GetProjectFolderZip, the Stream is consumed after the scope has ended.
        /// </summary>
        public Stream GetTrainingSets(string sessionId, ProjectIdentity projectIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetTrainingSets(sessionId, projectIdentity);
            }
        }

        public void SetServiceLocation(string serviceLocation)
        {
            _serviceLocation = serviceLocation;
        }
    }
}
