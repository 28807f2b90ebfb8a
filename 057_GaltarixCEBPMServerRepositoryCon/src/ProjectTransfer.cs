using System.IO;
using Agility.Sdk.Model.Users;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
using Galtarix.CEBPM.Server.Repository.ProjectManager;
using Galtarix.TransConf.Repository.Interface;
using CoreModelCategoryIdentity = Agility.Server.Core.Model.Categories.CategoryIdentity;
using CoreModelFolderType = Agility.Server.Core.Model.Capture.FolderType;
using CoreModelProjectType = Agility.Server.Core.Model.Capture.Projects.ProjectType;
using SdkFolderType = Agility.Sdk.Model.Capture.FolderType;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
    using System;

    using TotalAgility.Sdk;

    /// <summary>
    /// Allows the transferring of projects between the project builder and the repository including uploading, downloading and importing.
    /// </summary>
    internal class ProjectTransfer
    {
        #region Member Variables

        private readonly ICaptureProjectService _captureProjectService;
        /// <summary>
        /// Streamed service used for bulk transfers; the other instance handles non-streamed calls.
        /// </summary>
        private readonly ICaptureProjectService _streamedCaptureProjectService;
        private readonly ICaptureConfigurationService _transConfService;

        private readonly Session _projectBuilderSession;
        #endregion

        #region Events

        /// <summary>
        /// Progress changed event.
        /// </summary>
        public event EventHandler<ProgressChangedEventArgs> ProgressChangedEvent;

        /// <summary>
        /// The maximum project size in bytes(based on uncompressed data).
        /// </summary>
        public long MaximumProjectSizeInBytes { get; set; }

        #endregion

        #region Constructors

        public ProjectTransfer(ICaptureProjectService captureProjectService, ICaptureProjectService streamedProjectService, ICaptureConfigurationService transConfService, Session session)
        {
            _captureProjectService = captureProjectService;
            _streamedCaptureProjectService = streamedProjectService;
            _transConfService = transConfService;
            _projectBuilderSession = session;
        }

        #endregion

        #region Methods

        /// <summary>
        /// Downloads the project and training set denoted with the given identity data.
        /// </summary>
        /// <param name="identity">The project's identity data.</param>
        /// <param name="targetFolder">The folder to download into.</param>
        /// <param name="docSetCallbacks">Call backs for the iDocSet.</param>
        /// <returns>Project information.</returns>
        public ProjectInfo DownloadProject(ProjectIdentity identity, DirectoryInfo targetFolder, IDocSetFuncs docSetCallbacks)
        {
            var projectDownload = new ProjectDownload(_captureProjectService, _streamedCaptureProjectService, _transConfService, _projectBuilderSession);

            // Current handler list copied into a fresh helper on each call; subscribers added
            // later do not reach a transfer already running.
            projectDownload.ProgressChangedEvent = ProgressChangedEvent;

            return projectDownload.DownloadProject(identity, targetFolder, docSetCallbacks);
        }

        /// <summary>
        /// Downloads the project but omits the training set folder.
        /// </summary>
        /// <param name="identity">The project's identity data.</param>        
        /// <returns>Project information.</returns>
        public ProjectInfo DownloadProjectWithoutTrainingSet(ProjectIdentity identity)
        {
            var projectDownload = new ProjectDownload(_captureProjectService, _streamedCaptureProjectService, _transConfService, _projectBuilderSession);

            projectDownload.ProgressChangedEvent = ProgressChangedEvent;

            return projectDownload.DownloadProjectWithoutTrainingSet(identity);
        }

        /// <summary>
        /// Uploads the specified project.
        /// </summary>
        /// <param name="projectInfo">The project to upload. This project must be in its final state as defined by the project's project directory.  Any modifications must be made before calling this routine.</param>
        /// <returns>The project's project information, including file info which references the uploaded project directory locally.</returns>
        /// <exception cref="Agility.Server.Core.Exceptions.AgilityServerException">An exception that inherits from this type will be thrown upon a critical failure.</exception>
        public ProjectInfo UploadProject(ProjectInfo projectInfo)
        {
            var projectUpload = new ProjectUpload(_streamedCaptureProjectService, _projectBuilderSession);

            projectUpload.ProgressChangedEvent = ProgressChangedEvent;
            projectUpload.MaximumProjectSizeInBytes = MaximumProjectSizeInBytes;

            return projectUpload.Upload(projectInfo);
        }

        /// <summary>
        /// Imports project (*.ktt) and upload, this will return new <see cref="ProjectInfo"/>.
        /// </summary>
        /// <param name="projectInfo">The project to import.</param>
        /// <param name="folderTypeName">If export folder types is enabled, then this will attempt to import the 
        /// folder type named.</param>
        /// <returns>The <see cref="ProjectInfo"/> from this upload.</returns>
        public ProjectInfo Import(ProjectInfo projectInfo, string folderTypeName)
        {
            // Converts a legacy project file in place to the new format, uploads it, then saves
            // its folder type.
            var filePath = projectInfo.FileInfo.FullName;
            var fileInfo = new FileInfo(filePath);
            if (!fileInfo.Exists)
            {
                throw new FileNotFoundException(filePath);
            }

            // The file is read before it is overwritten below, so all conversion works from the
            // original bytes.
            var projectImport = new KttProjectImport(File.ReadAllBytes(filePath));
            CoreModelFolderType folderType = null;
            // A folder type is taken only when a name is given and foldering is enabled; the name
            // itself is not used for lookup.
            if (!string.IsNullOrEmpty(folderTypeName))
            {
                if (projectImport.IsFolderingEnabled())
                {
                    folderType = projectImport.GetFolders();
                    // The folder type takes the project's category so it is saved alongside the
                    // project.
                    folderType.Category = new CoreModelCategoryIdentity
                    {
                        Id = projectInfo.CategoryId.Id,
                        Name = projectInfo.CategoryId.Name
                    };
                }
            }

            // Convert project to kta.
            var projectType = ToAgilityCoreModel(projectInfo.ProjectType);
            projectImport.ConvertProjectToKta(projectType);

            var gzippedProjectFile = projectImport.GetGzippedProjectFile();
            // The new ProjectInfo points at the same path, which now holds the converted data.
            var projectInfoNew = new ProjectInfo(projectInfo, new FileInfo(filePath),
                                                 projectImport.GetProjectGuid());
            // The original file is replaced by the gzipped converted project, and the original
            // cannot be recovered afterwards.
            File.WriteAllBytes(filePath, gzippedProjectFile);

            var uploadedProjectInfo = UploadProject(projectInfoNew);

            // Runs after the upload, so if saving the folder type fails the project is already
            // uploaded.
            ImportFolderType(folderType);
            return uploadedProjectInfo;
        }

        private void ImportFolderType(CoreModelFolderType coreModelFolderType)
        {
            if (coreModelFolderType == null)
            {
                return;
            }

            var folderType = new SdkFolderType();
            folderType.ConvertFromCoreModel(coreModelFolderType);

            // A fresh configuration service client is used here instead of the injected one.
            var captureConfigurationService = new CaptureConfigurationService();

            // Passed as a short flag; 1 asks for an existing folder type to be overwritten.
            const short overwrite = 1;

            captureConfigurationService.SaveFolderType(_projectBuilderSession.SessionId, folderType, overwrite);
        }

        private static CoreModelProjectType ToAgilityCoreModel(ProjectType projectType)
        {
            switch (projectType)
            {
                case ProjectType.QuickProject:
                    return CoreModelProjectType.Simple;
                case ProjectType.Advanced:
                    return CoreModelProjectType.Advanced;
                case ProjectType.ClassOnly:
                    return CoreModelProjectType.ClassOnly;
                default:
                    // Any project type with no core-model counterpart stops the import before
                    // anything is written.
                    throw new ArgumentOutOfRangeException("projectType");
            }
        }
        #endregion
    }
}
