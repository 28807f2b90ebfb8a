/*
 * Wrapping service for capture projects: versions, definition and info of one project or info of
 * all, lock, unlock and force unlock by identity, and the project folder zip and training sets
 * returned as streams. The saves for a project, training sets and a benchmark set each take one
 * data object with no separate session id argument.
 */
using System.IO;
using Agility.Sdk.Model.Capture;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces
{
    public interface ICaptureProjectService : IWrappingService
    {
        VersionCollection GetProjectVersions(string sessionId, ProjectIdentity projectIdentity);

        void SaveCaptureProject(ProjectData projectData);

        void LockProject(string sessionId, ProjectIdentity projectIdentity);

        void UnlockProject(string sessionId, ProjectIdentity projectIdentity);

        void ForceUnlockProject(string sessionId, ProjectIdentity projectIdentity);

        Stream GetProjectFolderZip(string sessionId, ProjectIdentity projectIdentity);

        ProjectDefinition GetCaptureProject(string sessionId, ProjectIdentity projectIdentity);

        ProjectInfo GetProjectInformation(string sessionId, ProjectIdentity projectIdentity);

        ProjectInfoCollection GetProjectInformationCollection(string sessionId, bool getProjectDetails);

        void SaveTrainingSets(TrainingSetData trainingSetData);

        Stream GetTrainingSets(string sessionId, ProjectIdentity projectIdentity);

        void SaveBenchmarkSet(BenchmarkSetData benchmarkSetData);
    }
}
