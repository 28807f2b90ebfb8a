using System.Diagnostics.CodeAnalysis;

namespace Galtarix.TransConf.Repository.Interface.ServiceInterfaces
{
    /// <summary>
    /// Moves projects between the repository and disk. ProgressChangedEvent fires during transfer
    /// with a CurrentAction, and handlers can set Cancel.
    /// </summary>
    public interface IProjectTransferService
    {
        event System.EventHandler<ProgressChangedEventArgs> ProgressChangedEvent;

        /// <summary>
        /// Open project for editing. Retrieves project files and optionally training sets from a repository. Docsets
        /// are loaded using callbacks from TransformationDesigner.
        /// </summary>
        /// <param name="identity">Identifies the project to load</param>
        /// <param name="docSetCallbacks">Set of callbacks used to load the training set for the given project by calling TransformationDesigner.</param>
        /// <returns></returns>
        ProjectInfo Load(ProjectIdentity identity, IDocSetFuncs docSetCallbacks);
        /// <summary>
        /// Loads a project without doc set callbacks.
        /// </summary>
        ProjectInfo Load(ProjectIdentity identity);
        /// <summary>
        /// Fetches only the project files, skipping training sets, which avoids downloading them.
        /// </summary>
        ProjectInfo LoadWithoutTrainingSet(ProjectIdentity identity);

        /// <summary>
        /// Export a project to an archive on disk. Training sets are written using callbacks to TransformationDesigner.
        /// </summary>
        /// <param name="identity">Identifies the project to export</param>
        /// <param name="exportpath">Path to write the archive file</param>
        /// <param name="docSetCallbacks"></param>
        void Export(ProjectIdentity identity, string exportpath, IDocSetFuncs docSetCallbacks);
        
        /// <summary>
        /// Exports a project without doc set callbacks.
        /// </summary>
        void Export(ProjectIdentity identity, string exportpath);

        /// <summary>
        /// Save the given project to the repository. This only saves the project information and files, but not the training set if any.
        /// </summary>
        /// <param name="projectInfo">The project to save</param>
        /// <returns>An update ProjectInfo, in particular with a potentially updated identity</returns>
        ProjectInfo Save(ProjectInfo projectInfo);

        /// <summary>
        /// Import a project from an archive from disk.
        /// </summary>
        /// <param name="projectInfo">The project to import</param>
        /// <returns>An updated ProjectInfo including its new identity</returns>
        [SuppressMessage("Microsoft.Naming", "CA1716:IdentifiersShouldNotMatchKeywords", MessageId = "Import")]
        ProjectInfo Import(ProjectInfo projectInfo);

        /// <summary>
        /// Like Import(projectInfo), with a folder type name for the imported project.
        /// </summary>
        [SuppressMessage("Microsoft.Naming", "CA1716:IdentifiersShouldNotMatchKeywords", MessageId = "Import")]
        ProjectInfo Import(ProjectInfo projectInfo, string folderTypeName);

        /// <summary>
        /// Upload the given folder to the repository as an asset.
        /// </summary>
        /// <param name="folder">The folder to upload</param>
        /// <param name="name">Name of the asset</param>
        /// <param name="description">Description of the asset</param>
        /// <param name="id">Id of the asset</param>
        /// <param name="categoryId">Id of the category</param>
        /// <param name="overwrite">Whether an existing asset is overwritten</param>
        long UploadAsset(string folder, string name, string description, string id, string categoryId, bool overwrite);

        /// <summary>
        /// Removes a benchmark set; a missing set is expected to raise BenchmarkSetDoesNotExist.
        /// </summary>
        void DeleteBenchmarkSet(string name, string id);
    }
}
