/*
 * Moves capture projects between local storage and the server. Each download or upload is handed
 * to a new ProjectDownload or ProjectUpload built from the stored services and session, with the
 * current progress handler and size limit copied in. Import reads a local project file, converts
 * it, overwrites the file with the converted gzipped bytes and uploads it. It then saves any
 * folder type taken from the source.
 */
using System;
using System.IO;
using Agility.Sdk.Model.Users;
using Agility.Server.Core.Model.Capture;
using Agility.Server.Core.Model.Categories;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
using Galtarix.TransConf.Repository.Interface;
using Agility.Sdk.Model.Capture;
using TotalAgility.Sdk;
using Galtarix.CEBPM.Server.Repository.ProjectManager;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
    class Connector
    {
        private readonly ICaptureProjectService _captureProjectService;

        /// <summary>
        /// Downloads receive both services, while uploads use only this streamed one.
        /// </summary>
        private readonly ICaptureProjectService _streamedCaptureProjectService;

        private readonly Session _projectBuilderSession;

        public Connector(ICaptureProjectService captureProjectService, ICaptureProjectService streamedProjectService, Session session)
        {
            _captureProjectService = captureProjectService;
            _streamedCaptureProjectService = streamedProjectService;
            _projectBuilderSession = session;
        }

        public event EventHandler<ProgressChangedEventArgs> ProgressChangedEvent;

        public long MaximumProjectSizeInBytes
        {
            get;
            set;
        }

        /// <summary>
        /// The progress handler is copied into the new downloader when it is created, so handlers
        /// added to ProgressChangedEvent afterwards are not seen by a download already running.
        /// </summary>
        public ProjectInfo DownloadProject(ProjectIdentity identity, DirectoryInfo targetFolder, IDocSetFuncs docSetCallbacks)
        {
            return new ProjectDownload(_captureProjectService, _streamedCaptureProjectService, _projectBuilderSession)
            {
                ProgressChangedEvent = ProgressChangedEvent
            }.DownloadProject(identity, targetFolder, docSetCallbacks);
        }

        public ProjectInfo DownloadProjectWithoutTrainingSet(ProjectIdentity identity)
        {
            return new ProjectDownload(_captureProjectService, _streamedCaptureProjectService, _projectBuilderSession)
            {
                ProgressChangedEvent = ProgressChangedEvent
            }.DownloadProjectWithoutTrainingSet(identity);
        }

        public ProjectInfo UploadProject(ProjectInfo projectInfo)
        {
            return new ProjectUpload(_streamedCaptureProjectService, _projectBuilderSession)
            {
                ProgressChangedEvent = ProgressChangedEvent,
                MaximumProjectSizeInBytes = MaximumProjectSizeInBytes
            }.Upload(projectInfo);
        }

        public ProjectInfo Import(ProjectInfo projectInfo, string projectFilename)
        {
            // An empty folder type name skips the folder type import below.
            return Import(projectInfo, projectFilename, string.Empty);
        }

        public ProjectInfo Import(ProjectInfo projectInfo, string projectFilename, string folderTypeName)
        {
            if (!new FileInfo(projectFilename).Exists)
            {
                throw new FileNotFoundException(projectFilename);
            }

            var projectImporter = new KttProjectImport(File.ReadAllBytes(projectFilename));
            Agility.Server.Core.Model.Capture.FolderType importedFolderType = null;
            // The folder type name only acts as a switch here, and its text is not otherwise used.
            // The folder type is read before conversion and given the target project's category.
            if (!string.IsNullOrEmpty(folderTypeName) && projectImporter.IsFolderingEnabled())
            {
                importedFolderType = projectImporter.GetFolders();
                importedFolderType.Category = new Agility.Server.Core.Model.Categories.CategoryIdentity {Id = projectInfo.CategoryId.Id, Name = projectInfo.CategoryId.Name};
            }

            projectImporter.ConvertProjectToKta();

            byte[] zippedKtaProjectFile = projectImporter.GetGzippedProjectFile();

            var projectToUploadInfo = new ProjectInfo(projectInfo, new FileInfo(projectFilename), projectImporter.GetProjectGuid());
            // The original project file is replaced by the converted bytes, so after this line the
            // same path no longer holds the source project.
            File.WriteAllBytes(projectFilename, zippedKtaProjectFile);
            ProjectInfo newProject = UploadProject(projectToUploadInfo);

            // This runs only after the upload returns, so a failed upload saves no folder type.
            ImportFolderType(importedFolderType);

            return newProject;
        }
        
        private void ImportFolderType(Agility.Server.Core.Model.Capture.FolderType coreModelFolderType)
        {
            // Null means no folder type was read during import, so nothing is saved.
            if (coreModelFolderType == null)
            {
                return;
            }

            var folderType = new Agility.Sdk.Model.Capture.FolderType();
            folderType.ConvertFromCoreModel(coreModelFolderType);
            var captureConfigService = new CaptureConfigurationService();
            captureConfigService.SaveFolderType(_projectBuilderSession.SessionId, folderType, 1);
        }
    }
}
