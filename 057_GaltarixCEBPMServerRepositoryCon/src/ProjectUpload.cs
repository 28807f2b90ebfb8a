/*
 * Uploads a project to the server from the project.fpr file on disk. It checks the file, parses it
 * to build the SDK project definition, and writes the class differences next to it. It then packs
 * the training sets and the project folder into temporary archives, checks the combined size
 * against a limit, and streams first the project archive and then the training set archive to the
 * capture project service under the stored session. The training set archive is built before the
 * folder archive because the folder archiver has to leave out training set folders that are inside
 * the project. The temporary archives are deleted whether or not the upload succeeds.
 */
namespace Galtarix.CEBPM.Server.Repository.Connector
{
    using System.Diagnostics;
    using System.IO;
    using Agility.Sdk.Model.Capture;
    using Agility.Sdk.Model.Users;
    using Galtarix.CEBPM.Server.Repository.Connector.Diagnostics;
    using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
    using Galtarix.CEBPM.Server.Repository.ProjectManager;
    using Galtarix.TransConf.Repository.Interface;
    using System;

    using LicenseIdentity = Galtarix.TransConf.Repository.Interface.LicenseIdentity;
    using ProjectInfo = Galtarix.TransConf.Repository.Interface.ProjectInfo;
    using ProjectIdentity = Agility.Sdk.Model.Capture.ProjectIdentity;
    
    internal class ProjectUpload
    {
        private static readonly TraceSource TraceSource = Logger.GetTransConfLogger().Source;

        /// <summary>
        /// Receives both streamed uploads: the project folder archive first, then the training set
        /// archive.
        /// </summary>
        private readonly ICaptureProjectService _streamedCaptureProjectService;
        /// <summary>
        /// Only its SessionId is read, once for each upload call, so it must be non-null by the
        /// time Upload reaches the server calls.
        /// </summary>
        private readonly Session _projectBuilderSession;

        /// <summary>
        /// Copied into each archiver when that archiver is created, so it has to be assigned before
        /// Upload is called to receive archiving progress.
        /// </summary>
        public EventHandler<ProgressChangedEventArgs> ProgressChangedEvent
        {
            get;
            set;
        }

        /// <summary>
        /// Passed to the size check in Upload; it stays 0 unless assigned.
        /// </summary>
        public long MaximumProjectSizeInBytes
        {
            get;
            set;
        }

        public ProjectUpload(ICaptureProjectService streamedCaptureProjectService, Session projectBuilderSession)
        {
            _streamedCaptureProjectService = streamedCaptureProjectService;
            _projectBuilderSession = projectBuilderSession;
        }

        /// <summary>
        /// Needs an existing file named project.fpr. Returns a new ProjectInfo built from the input
        /// that carries the total number of bytes uploaded, while the input object itself is left
        /// unchanged.
        /// </summary>
        public ProjectInfo Upload(ProjectInfo projectInfo)
        {
            if (!projectInfo.FileInfo.Exists)
            {
                throw new ArgumentException("projectFilename");
            }

            // Path.ChangeExtension("project", "fpr") gives "project.fpr". The comparison ignores
            // case, so "Project.FPR" passes and "myproject.fpr" throws.
            if (!string.Equals(projectInfo.FileInfo.Name, Path.ChangeExtension("project", "fpr"), StringComparison.OrdinalIgnoreCase))
            {
                throw new ArgumentException("The project file has a wrong name (" + projectInfo.FileInfo.Name + "). Must be: project.fpr", nameof(projectInfo));
            }

            // The whole .fpr is read into memory once, and those same bytes are both sent to the
            // server and parsed by the project manager.
            var projectDefinition = new ProjectDefinition { ProjectFile = File.ReadAllBytes(projectInfo.FileInfo.FullName) };
            var projectManager = KttProjectManager.CreateFromFpr(projectDefinition.ProjectFile, null);
            // Runs before any archive is built, using the document types from the parsed project
            // and the project's directory.
            ClassDiffer.FromDocumentTypes(projectInfo.FileInfo.DirectoryName, projectManager.GetClasses()).Save();
            // Info holds the metadata sent to the server, including the project description and
            // generative AI classification type read from the parsed project.
            projectDefinition.Info = UpdateProjectInfo(projectInfo, projectManager);

            // zip parameters
            TrainingSetArchiver trainingSetArchiver = null;
            FileInfo projectZip = null;

            // Starts at the .fpr size, and the two archive sizes are added once they are known.
            // For example, a 1,000-byte .fpr with a 2,000-byte project archive and a 5,000-byte
            // training set archive reports 8,000.
            var projectUploadSize = projectInfo.FileInfo.Length;
            // The finally block removes both temporary archives even when archiving, the size
            // check or an upload throws.
            try
            {
                // Zip file with all the training sets
                // If the training sets are located outside the project path, a reference will be added in the
                // project itself and the training set will not be included in the training set archive.
                trainingSetArchiver = CreateTrainingSetArchive(projectManager, projectInfo);

                // Zip file with 'packaged' project.
                // Will leave a 'modified' project on disk -- will be removed by the processes that calls us.
                // A bit sub-optimal but we don't want to create more than one zip file from here
                projectZip = CreateProjectFolderArchive(projectInfo, trainingSetArchiver);
                TraceSource.TraceEvent(TraceEventType.Information, 1, "ProjectUpload:Upload training set zip length {0}", projectZip.Length);

                // Verify upload size. Throws exception if the project is too large
                ProjectSizeCheck.AssertThatProjectSizeOf(projectInfo.FileInfo.Length, projectZip.Length, trainingSetArchiver.FileArchive.Length)
                    .IsWithinLimitOf(MaximumProjectSizeInBytes);

                // Only reached after the size check passes, so a rejected project never reaches
                // the server.
                projectUploadSize += trainingSetArchiver.FileArchive.Length + projectZip.Length;

                // Start uploading the project to the server
                UploadProjectToServer(projectZip, projectDefinition);

                // Finally, upload the training set to the server
                UploadTrainingSetsToServer(projectDefinition.Identity, trainingSetArchiver.FileArchive);
            }
            finally
            {
                // Remove all temporary files
                FileDeletion.TryToDeleteFile(projectZip);
                // The archiver variable stays null if CreateTrainingSetArchive threw, so its
                // archive is only touched when the archiver exists.
                if (trainingSetArchiver != null)
                {
                    FileDeletion.TryToDeleteFile(trainingSetArchiver.FileArchive);
                }
            }

            return new ProjectInfo(
                projectInfo,
                null,
                null,
                null,
                null,
                null,
                null,
                null,
                null,
                projectUploadSize,
                null,
                null,
                null,
                null,
                null,
                null,
                null);
        }

        /// <summary>
        /// The archiver gets the training set paths from the parsed project and builds its archive
        /// right away, so its path and "is external" properties are ready for
        /// CreateProjectFolderArchive.
        /// </summary>
        private TrainingSetArchiver CreateTrainingSetArchive(IProjectManager pmanager, ProjectInfo projectInfo)
        {
            var trainingSetArchiver = new TrainingSetArchiver(pmanager.GetTrainingSetPaths(), projectInfo.FileInfo, projectInfo.ProjectType)
            {
                ProgressChangedEvent = ProgressChangedEvent
            };

            trainingSetArchiver.ArchiveTrainingSets();

            return trainingSetArchiver;
        }

        /// <summary>
        /// Training set folders that lie inside the project are already in the training set
        /// archive, so they are added to ExcludedPaths to keep them out of the project archive.
        /// External ones are not inside the folder and need no exclusion.
        /// </summary>
        private FileInfo CreateProjectFolderArchive(ProjectInfo projectInfo, TrainingSetArchiver trainingSetArchiver)
        {
            var projectArchiver = new ProjectArchiver(projectInfo) { ProgressChangedEvent = ProgressChangedEvent };
            // Both conditions must hold, so an external or empty path adds nothing to the
            // exclusions.
            if (!trainingSetArchiver.ClassificationTrainingSetIsExternal
                && !string.IsNullOrEmpty(trainingSetArchiver.ClassificationTrainingSetPath))
            {
                projectArchiver.ExcludedPaths.Add(trainingSetArchiver.ClassificationTrainingSetPath);
            }

            if (!trainingSetArchiver.ExtractionTrainingSetIsExternal
                && !string.IsNullOrEmpty(trainingSetArchiver.ExtractionTrainingSetPath))
            {
                projectArchiver.ExcludedPaths.Add(trainingSetArchiver.ExtractionTrainingSetPath);
            }

            // Assuming that either extraction and table training set folders are either internal, either external
            // (i.e. not possible that extraction is internal and table external)
            if (!trainingSetArchiver.TableTrainingSetIsExternal
                && !string.IsNullOrEmpty(trainingSetArchiver.TableTrainingSetPath)
                && !string.IsNullOrEmpty(trainingSetArchiver.TableTrainingSetPath))
            {
                projectArchiver.ExcludedPaths.Add(trainingSetArchiver.TableTrainingSetPath);
            }

            // The returned archive is the one whose length goes into the size check and the upload
            // total.
            return projectArchiver.ArchiveProjectFolder();
        }

        /// <summary>
        /// The nested Identity and Category initializers set properties on objects that the SDK
        /// ProjectInfo already holds, without creating new ones. Released maps to
        /// ProjectStatus.Released and anything else to UnderDevelopment. A null RequiredLicenses
        /// becomes an empty collection.
        /// </summary>
        public static Agility.Sdk.Model.Capture.ProjectInfo UpdateProjectInfo(Galtarix.TransConf.Repository.Interface.ProjectInfo projectInfo, IProjectManager pmanager)
        {
            return new Agility.Sdk.Model.Capture.ProjectInfo
            {
                Identity =
                {
                    Version = (double)projectInfo.Identity.Version,
                    Id = projectInfo.Identity.Id
                },
                Status = (short)(projectInfo.Released
                                     ? (int)ProjectStatus.Released
                                     : (int)ProjectStatus.UnderDevelopment),
                Name = projectInfo.Name,
                Description = pmanager.GetProjectDescription(),
                Category =
                {
                    Id = projectInfo.CategoryId.Id
                },
                ProjectType = (short)projectInfo.ProjectType,
                UsedLicenseFeatures = (short)projectInfo.LicenseFeatures,
                DoUpgrade = projectInfo.DoUpgrade,
                CustomVersion = (double)projectInfo.CustomVersion,
                ConfigurationSet = ReadDefaultTotalAgilityConfigurationSet(projectInfo.FileInfo.Directory.FullName),
                QuickClassificationBaseDocTypeId = projectInfo.QuickClassificationBaseClassId,
                IsSimpleProject = projectInfo.IsSimpleProject,
                RequiredLicenses = projectInfo.RequiredLicenses != null ? ConvertToSdk(projectInfo.RequiredLicenses) : new LicenseIdentityCollection(),
                GenerativeAIClassificationType = (short)pmanager.GetGenerativeAiClassificationTypeSettings()
            };
        }

        /// <summary>
        /// Copies only Id and Name of each license, keeping the input order.
        /// </summary>
        private static LicenseIdentityCollection ConvertToSdk(LicenseIdentity[] projectInfoRequiredLicenses)
        {
            var result = new LicenseIdentityCollection();
            foreach (var projectInfoLicense in projectInfoRequiredLicenses)
            {
                var projectInfo = new Agility.Sdk.Model.Capture.LicenseIdentity
                                      {
                                          Id = projectInfoLicense.Id,
                                          Name = projectInfoLicense.Name
                                      };
                result.Add(projectInfo);
            }

            return result;
        }

        private void UploadProjectToServer(FileInfo zipFile, ProjectDefinition pdef)
        {
            // The stream stays open for the whole SaveCaptureProject call and is disposed when the
            // call returns or throws.
            using (var zipFileStream = zipFile.OpenRead())
            {
                var projDataUpload = new ProjectData
                                         {
                                             SessionId = _projectBuilderSession.SessionId,
                                             ProjectDefinition = pdef,
                                             Status = pdef.Info.Status,
                                             ProjectFolderZipStream = zipFileStream
                                         };
                _streamedCaptureProjectService.SaveCaptureProject(projDataUpload);
            }
        }

        /// <summary>
        /// Returns an empty string when either the "Configuration Sets" folder or the default set
        /// file is missing. Otherwise it returns the file's full text unchanged, which becomes
        /// ConfigurationSet in UpdateProjectInfo.
        /// </summary>
        internal static string ReadDefaultTotalAgilityConfigurationSet(string projectDirectory)
        {
            // if the TA Caputre configuration set directory doesn't exist then return early
            var configurationSetDirectory = Path.Combine(projectDirectory, "Configuration Sets");
            if (!Directory.Exists(configurationSetDirectory))
            {
                return string.Empty;
            }

            // if the default TA Capture configuration set XML file doesn't exist then return early
            var defaultConfigurationSetFile = Path.Combine(configurationSetDirectory, "Transformation_DefaultTAConfigSet.xml");
            if (!File.Exists(defaultConfigurationSetFile))
            {
                return string.Empty;
            }

            return File.ReadAllText(defaultConfigurationSetFile);
        }


        /// <summary>
        /// Returns without calling the service when there is no archive file, so the project upload
        /// still counts as complete without training sets.
        /// </summary>
        private void UploadTrainingSetsToServer(ProjectIdentity identity, FileInfo fileArchive)
        {
            if (fileArchive == null || !fileArchive.Exists)
            {
                return;
            }

            using (var zipFileStream = fileArchive.OpenRead())
            {
                // Sent under the same session as the project upload and tied to the project
                // through the identity passed in.
                var trainingSetData = new TrainingSetData
                                          {
                                              SessionId = _projectBuilderSession.SessionId,
                                              ProjectIdentity = identity,
                                              TrainingSetZip = zipFileStream
                                          };
                _streamedCaptureProjectService.SaveTrainingSets(trainingSetData);
            }
        }
    }
}
