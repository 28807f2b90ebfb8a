/*
 * Read-only project queries: one project's details, projects per category, versions, online
 * learning folder ids and maximum project size.
 */
using System.Collections.Generic;

namespace Galtarix.TransConf.Repository.Interface.ServiceInterfaces
{
    public interface IProjectInformationService
    {
        ProjectInfo GetProjectInformation(ProjectIdentity identity);
        ICollection<ProjectInfo> GetProjectsByCategory(string categoryId);
        ICollection<decimal> GetProjectVersions(ProjectIdentity identity);
        OnlineLearningFolderIdCollection GetOnlineLearningFolderIds(ProjectIdentity identity);
        /// <summary>
        /// Server-side capacity to accept new ktm file length
        /// </summary>
        long GetMaximumProjectSize();
        int GetMaximumProjectSizeInMegaByte();
        /// <summary>
        /// The megabyte and byte variants must not be mixed when comparing sizes.
        /// </summary>
        long GetMaximumProjectSizeInBytes();
    }
}
