using Agility.Sdk.Model.Capture;
using Agility.Sdk.Model.Users;
using Agility.Server.Common.ErrorHandling;
using Galtarix.CEBPM.Server.Repository.Connector.Diagnostics;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
using Galtarix.CEBPM.Server.Repository.ProjectManager.ProjectStructure;
using Galtarix.CEBPM.Server.Repository.ProjectManager.Utilities;
using Galtarix.TransConf.Repository.Interface;
using System;
using System.Collections.Generic;
using System.IO;
using System.ServiceModel;
using Galtarix.Utils.Archive;
using ProjectIdentity = Galtarix.TransConf.Repository.Interface.ProjectIdentity;
using ProjectInfo = Galtarix.TransConf.Repository.Interface.ProjectInfo;
using LicenseIdentity = Galtarix.TransConf.Repository.Interface.LicenseIdentity;
using ProjectType = Galtarix.TransConf.Repository.Interface.ProjectType;
using ProgressChangedEventArgs = Galtarix.TransConf.Repository.Interface.ProgressChangedEventArgs;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
    /// <summary>
    /// Helper object which downloads a project definition.
    /// We create a new object to better track on the state during the download.
    /// </summary>
    class ProjectDownload
    {
        static readonly Galtarix.CEBPM.Server.Repository.Connector.Diagnostics.Logger Log = Logger.GetTransConfLogger();

        readonly ICaptureProjectService _captureProjectService;
        readonly ICaptureProjectService _streamedCaptureProjectService;
        readonly ICaptureConfigurationService _transConfService;
        readonly Session _projectBuilderSession;
        bool _withTrainingSet;

        /// <summary>
        /// Represents which action currently is in progress.
        /// </summary>
        public CurrentAction CurrentAction { get; set; }

        /// <summary>
        /// initializes a new instance of the ProjectDownload class
        /// </summary>
        /// <param name="captureProjectService">the project service</param>
        /// <param name="streamedProjectService">the stream-based project service</param>
        /// <param name="transConfService">the trans conf service</param>
        /// <param name="session">an user session</param>
        public ProjectDownload(ICaptureProjectService captureProjectService,
                               ICaptureProjectService streamedProjectService,
                               ICaptureConfigurationService transConfService,
                               Session session)
        {
            _captureProjectService = captureProjectService;
            _streamedCaptureProjectService = streamedProjectService;
            _transConfService = transConfService;
            _projectBuilderSession = session;
        }

        /// <summary>
        /// Initializes a new instance of the ProjectDownload class
        /// for unit-testing purposes.
        /// </summary>
        public ProjectDownload() { }

        /// <summary>
        /// Event that is raised whenever the download progress changed.
        /// </summary>
        public EventHandler<ProgressChangedEventArgs> ProgressChangedEvent { get; set; }

        /// <summary>
        /// Downloads all files for the given project identity into the given target folder.
        /// This includes the binary project file, the project folder and the training sets.
        /// </summary>
        /// <param name="identity">the project identity</param>
        /// <param name="targetFolder">the target directory</param>
        /// <param name="docSetCallbacks">the callbacks used to convert the doc sets</param>
        /// <returns>information about the downloaded project (such as project name)</returns>
        public ProjectInfo DownloadProject(ProjectIdentity identity, DirectoryInfo targetFolder, IDocSetFuncs docSetCallbacks)
        {
            // Must be set before DownloadProjectData runs, because both the training-set fetch and
            // the progress split between project folder and training sets read this flag.
            _withTrainingSet = true;
            var projectInfo = DownloadProjectData(identity, targetFolder, docSetCallbacks);
            Log.LogVerbose("Downloading project with training set complete.");
            return projectInfo;
        }

        /// <summary>
        /// Downloads all files for the given project identity into a temporary directory.
        /// This includes the binary project file and the complete project folder.
        /// </summary>
        /// <param name="identity">the project identity</param>
        /// <returns>information about the downloaded project (such as project name)</returns>
        public ProjectInfo DownloadProjectWithoutTrainingSet(ProjectIdentity identity)
        {
            // Without training sets the project-folder unzip reports the full 0..100 range instead
            // of 0..50.
            _withTrainingSet = false;
            var projectInfo = DownloadProjectData(identity, null, null);
            Log.LogVerbose("Downloading project without training set complete.");
            return projectInfo;
        }

        private ProjectInfo DownloadProjectData(ProjectIdentity identity, DirectoryInfo targetFolder, IDocSetFuncs docSetCallbacks)
        {
            // The definition holds the compressed project file, its identity and the info flags
            // used below for the upgrade check and for the returned ProjectInfo.
            var projectDefinition = DownloadProjectDefinition(identity);

            // The upgrade only runs on the training-set path (callbacks present), never for
            // classification or read-only projects, and only when NeedsUpgrade finds the old field
            // format.
            if (docSetCallbacks != null && projectDefinition.Info.ProjectType != (int)ProjectType.Classification &&
               !projectDefinition.Info.IsReadOnly && NeedsUpgrade(projectDefinition))
            {
                // Upgrade project to TransConf 4.5 format and redownload
                DocumentGroupIdentity docGroupIdentity = new DocumentGroupIdentity {
                    Id = projectDefinition.Identity.Id,
                    Version = projectDefinition.Identity.Version
                };
                // Loading and saving the document group makes the server write it in the current
                // format; the save stores a new version.
                DocumentGroup docGroup = _transConfService.GetDocumentGroup(
                    _projectBuilderSession.SessionId,
                    docGroupIdentity);
                
                _transConfService.SaveDocumentGroup(_projectBuilderSession.SessionId, docGroup, 0);

                // Version -1 asks for the head version, so the identity of the version just saved
                // is picked up rather than the one requested.
                docGroup = _transConfService.GetDocumentGroup(
                    _projectBuilderSession.SessionId, 
                    new DocumentGroupIdentity {
                        Id = docGroup.Identity.Id,
                        Version = -1 // HEAD
                    });

                // The head document group is unlocked again so the project is not left locked
                // after the upgrade.
                _transConfService.UnlockDocumentGroup(
                    _projectBuilderSession.SessionId,
                    docGroup.Identity);

                // The definition is fetched again so that the project file, identity and info all
                // describe the upgraded version.
                projectDefinition = DownloadProjectDefinition(new ProjectIdentity(docGroup.Identity.Id, (decimal)docGroup.Identity.Version));
            }

            // With no target folder a fresh random folder under the temp path is used; an existing
            // target folder is reused and its files may be overwritten by the unzip.
            var projectDirectory = targetFolder == null ? CreateTemporaryProjectDirectory() : PrepareTargetFolder(targetFolder);
            // Total size counts the project file bytes plus the downloaded zip sizes, not the
            // unpacked sizes; a missing zip adds 0.
            long totalSize = projectDefinition.ProjectFile.Length;
            totalSize += FetchProjectFolder(projectDefinition.Identity, projectDirectory);

            if (_withTrainingSet)
            {
                totalSize += FetchTrainingSets(projectDefinition.Identity, projectDirectory);
            }

            // The project file is written after both archives are unpacked, so a project file
            // inside an archive cannot overwrite the downloaded one.
            var projectFileName = WriteProjectFileIntoProjectDirectory(projectDefinition, projectDirectory);
            // Class data is brought up to date only after the project file and training sets are
            // on disk, because the repair reads both.
            IoC.Resolve<IProjectFolderRepair>().UpdateClasses(projectDirectory.FullName, projectDefinition.ProjectFile, (ProjectType)projectDefinition.Info.ProjectType, docSetCallbacks);
            // Runs last so the configuration set from the project info replaces any copy that came
            // with the project folder zip.
            ReplaceConfigurationSet(projectDirectory, projectDefinition.Info.ConfigurationSet);
            return GetProjectInfo(projectDefinition, projectFileName, totalSize);
        }

        /// <summary>
        /// Checks if a project definition needs to be upgraded to a newer version
        /// </summary>
        /// <param name="projectDefinition">the project definition</param>
        /// <returns>true if the project needs to be upgraded to a newer version</returns>
        private static bool NeedsUpgrade(ProjectDefinition projectDefinition)
        {
            // The project file is compressed, so it is unpacked to text before searching for
            // element tags.
            string project = Converter.GetDecompressedString(projectDefinition.ProjectFile);

            // A project that already contains fgroup elements is in the 4.5+ format and needs no
            // upgrade.
            if (project.Contains("<fgroup")) // 4.5+
            {
                return false;
            }
            
            // A project with no field elements at all is treated as older than 4.0 and is not
            // upgraded here.
            if (!project.Contains("<field")) // <4.0
            {
                return false;
            }

            return true;
        }

        private long FetchProjectFolder(Agility.Sdk.Model.Capture.ProjectIdentity projectIdentity, DirectoryInfo projectDir)
        {
            FileInfo zipFile = null;
            var downloadSize = 0L;

            // The temporary zip is always deleted in finally, even when unzip or transfer throws.
            try
            {
                // Actually the zip file is not created by an extraction, but that does not matter for the user
                CurrentAction = CurrentAction.ExtractingProjectFolder;

                // remote -> disk transfer
                zipFile = HandleTransferExceptions(() => WriteDatabaseStreamToDisk(() => _streamedCaptureProjectService.GetProjectFolderZip(_projectBuilderSession.SessionId, projectIdentity)));

                // disk -> disk transfer
                CurrentAction = CurrentAction.ExtractingProjectZip;

                // Only try to unzip if we actually received a file
                if (zipFile != null)
                {
                    // The downloaded zip length, not the extracted size, is what gets added to the
                    // total.
                    downloadSize = zipFile.Length;
                    UnzipToDisk(projectDir, zipFile.FullName);
                }

                // Finalize unzip...
                OnProgressChangedProxy(null, new Galtarix.Utils.Archive.ProgressChangedEventArgs(100, false)); // Progress bar end
            }
            finally
            {
                if(zipFile != null)
                {
                    FileDeletion.TryToDeleteFile(zipFile);
                }
            }
            
            return downloadSize;
        }

        private long FetchTrainingSets(Agility.Sdk.Model.Capture.ProjectIdentity projectIdentity, DirectoryInfo projectDir)
        {
            // Mirrors FetchProjectFolder; only the service call and the CurrentAction values
            // differ, and those drive the 50..100 progress range.
            FileInfo zipFile = null;
            var downloadSize = 0L;

            try
            {
                // Actually the zip file is not created by an extraction, but that does not matter for the user
                CurrentAction = CurrentAction.ExtractingTrainingSets;

                // remote -> disk transfer
                zipFile = HandleTransferExceptions(() => WriteDatabaseStreamToDisk(() => _streamedCaptureProjectService.GetTrainingSets(_projectBuilderSession.SessionId, projectIdentity)));
                
                // disk -> disk transfer
                CurrentAction = CurrentAction.ExtractingTrainingSetZip;

                // Only try to unzip if we actually received a file
                if (zipFile != null)
                {
                    downloadSize = zipFile.Length;
                    UnzipToDisk(projectDir, zipFile.FullName);
                }

                // Finalize unzip...
                OnProgressChangedProxy(null, new Galtarix.Utils.Archive.ProgressChangedEventArgs(100, false)); // Progress bar end
            }
            finally
            {
                if(zipFile != null)
                {
                    FileDeletion.TryToDeleteFile(zipFile);
                }
            }

            return downloadSize;
        }

        /// <summary>
        /// Extracts an downloaded project folder / training set to targetDir.
        /// </summary>
        /// <param name="projectDir">the target directory</param>
        /// <param name="zipFilename">the zip file</param>
        /// <returns>extractionSuccessFul indicates if the function has extracted a file</returns>
        public bool UnzipToDisk(DirectoryInfo projectDir, string zipFilename)
        {
            // If the remote user has no trainingset the name is present but file not, so we do not have to extract anything to disk
            if (!File.Exists(zipFilename) || // File does not exist; check for: kl0024960
                 (!string.Equals(new FileInfo(zipFilename).Extension, ".zip", StringComparison.OrdinalIgnoreCase)) || // File is not a zip; check for: aci-146976
                 new FileInfo(zipFilename).Length == 0) // File is empty; check for: aci-146976
            {
                // A missing, non-.zip or zero-length file is not an error: the method logs and
                // returns false so optional training sets can be absent.
                Log.LogWarning("Nothing was extracted to '{0}' during {1}", projectDir.FullName, CurrentAction);
                return false; // No file was decompressed -> no unzip
            }
            
            try
            {
                Log.LogInfo("Extracting to '{0}'", projectDir.FullName );
                // The handler is attached only for the decompress call so archive progress is
                // translated against the current action.
                IZipArchiver zipArchiver = ArchiverFactory.Create();
                // Progress bar initialization for the decompress process
                zipArchiver.ProgressChangedEvent += OnProgressChangedProxy;
                // overwrite is true, so files already in the target folder with the same names are
                // replaced.
                zipArchiver.DecompressArchive(zipFilename: zipFilename, targetFolder: projectDir.FullName, overwrite: true);
                zipArchiver.ProgressChangedEvent -= OnProgressChangedProxy;
            }
            catch (InvalidOperationException ioe) // Thrown by Galtarix.Utils.Archive, only arrives this point for 'old' zips containing 'coreconfig.ini.esub'
            {
                Log.LogVerbose("The zip file ('{0}') is broken.", zipFilename);
                // All three archive failures are reported as the same repository error, with the
                // original exception kept as inner exception.
                throw ErrorHandler.CreateRepositoryException(RepositoryError.TransformationZipContentInvalid, ioe);
            }
            catch (ArgumentException ae) // Target Dir not Exists
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.TransformationZipContentInvalid, ae);
            }
            catch (ArchiverException ae)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.TransformationZipContentInvalid, ae);
            }
            
            return true;
        }

        private ProjectDefinition DownloadProjectDefinition(ProjectIdentity identity)
        {
            // The repository identity uses a decimal version, the capture service a double, so the
            // version is converted here.
            var capIdentity = new Agility.Sdk.Model.Capture.ProjectIdentity()
            {
                Id = identity.Id,
                Version = (double) identity.Version
            };

            Log.LogVerbose("Connector::DownloadProject - Starting project download for ({0} / {1})", capIdentity.Id, capIdentity.Version);
            var projectDefintion = _captureProjectService.GetCaptureProject(_projectBuilderSession.SessionId, capIdentity);
            Log.LogVerbose("Connector::DownloadProject - Downloaded project data for {0} ({1} / {2})", projectDefintion.Name, projectDefintion.Identity.Id, projectDefintion.Identity.Version);
            return projectDefintion;
        }

        private static DirectoryInfo CreateTemporaryProjectDirectory()
        {
            // GetRandomFileName gives a name such as "x1b2c3d4.e5f"; an existing folder of that
            // name is removed first so the download starts empty.
            var projectDirectory = new DirectoryInfo(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()));
            if (projectDirectory.Exists)
            {
                // Delete without recursion throws if that folder is not empty.
                projectDirectory.Delete();
            }

            projectDirectory.Create();

            Log.LogVerbose("Connector::DownloadProject - created the project directory '{0}'", projectDirectory);
            return projectDirectory;
        }

        private static DirectoryInfo PrepareTargetFolder(DirectoryInfo targetFolder)
        {
            var projectDirectory = targetFolder;
            if (!projectDirectory.Exists)
            {
                projectDirectory.Create();
            }

            Log.LogVerbose("Connector::DownloadProject - created the project directory '{0}'", projectDirectory);
            return projectDirectory;
        }

        /// <summary>
        /// Handles exceptions which happens during an SDK call. Also, the file is downloaded with this call. Important is that a possible
        /// missing (=empty) file must be handled appropriately because there can be missing files (training sets are optional and can be empty).
        /// </summary>
        /// <param name="getDownloadedFile">the method which returns a path to an downloaded file</param>
        internal FileInfo HandleTransferExceptions(Func<FileInfo> getDownloadedFile)
        {
            FileInfo result = null;

            try
            {
                // The transfer callback writes the stream to disk inside this try, so stream
                // faults are mapped here too.
                result = getDownloadedFile();
            }
            catch (UserException ue)
            {
                switch (ue.ErrorCode)
                {
                    case ErrorCode.LicensesMissing: // Project requires licenses which are not available on the server
                        throw ErrorHandler.CreateRepositoryException(RepositoryError.MissingLicense, ue);
                    case ErrorCode.Canceled: // Canceled...
                        throw ErrorHandler.CreateRepositoryException(RepositoryError.OperationCanceled, ue);
                    default:
                        throw ErrorHandler.CreateRepositoryException(RepositoryError.InvalidProject, ue);
                }
            }
            catch (FaultException fe)
            {
                // A missing-path fault from the server is the expected case for an absent training
                // set or folder zip; the result stays null and the caller skips unzipping.
                if (ErrorHandler.Compare(fe, ErrorCode.ServerTrainingSetPathNotFound))
                {
                    Log.LogVerbose("Connector::DownloadProject - A project folder zip was not present.");
                }
                else
                {
                    // Any other fault is rethrown unchanged.
                    throw;
                }
            }
            catch (CommunicationException e)
            {
                // The stream was interrupted before transaction was complete
                throw ErrorHandler.CreateRepositoryException(RepositoryError.RepositoryCannotBeAccessed, e);
            }

            return result;
        }

        /// <summary>
        /// Tries to write a method stream to disk; handles event-trigger.
        /// </summary>
        /// <param name="getFileStream">method which returns a method stream</param>
        public FileInfo WriteDatabaseStreamToDisk(Func<System.IO.Stream> getFileStream)
        {
            // Progress bar initialization
            OnProgressChangedProxy(null, new Galtarix.Utils.Archive.ProgressChangedEventArgs(0, false));

            // Create a target file
            var target = new System.IO.FileInfo(System.IO.Path.ChangeExtension(System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.IO.Path.GetRandomFileName()), ".zip"));

            // CreateNew throws if the random file name already exists rather than writing over
            // another file.
            using (var outStream = target.Open(FileMode.CreateNew))
            using (var inStream = getFileStream())
            {
                // Copies in 32 KB chunks.
                inStream.CopyTo(outStream, 32768);
            }
            
            return target;
        }

        private static string WriteProjectFileIntoProjectDirectory(ProjectDefinition projectDefinition, DirectoryInfo projectDir)
        {
            // The project file is always named project.fpr inside the project folder.
            var proFileName = Path.Combine(projectDir.FullName, Path.ChangeExtension("project", "fpr"));

            File.WriteAllBytes(proFileName, projectDefinition.ProjectFile);

            return proFileName;
        }

        /// <summary>
        /// Translates archive progress into overall progress and passes a cancel request from the
        /// subscriber back into the archiver.
        /// </summary>
        private void OnProgressChangedProxy(object sender, Galtarix.Utils.Archive.ProgressChangedEventArgs e)
        {
            if (ProgressChangedEvent == null)
            {
                return;
            }

            // Example with training sets: 60% of the training-set unzip gives 50 + 60 / 2 = 80
            // overall.
            var progress = GetTranslatedProgressPercentage(CurrentAction, e.ProgressPercentage);
            var args = new ProgressChangedEventArgs(CurrentAction, progress, e.Cancel);
            ProgressChangedEvent(this, args);
            // Copying the cancel flag back is what lets a subscriber stop the decompress in
            // progress.
            e.Cancel = args.Cancel;
        }

        private int GetTranslatedProgressPercentage(Galtarix.TransConf.Repository.Interface.CurrentAction currentAction, int progressPercentage)
        {
            switch (currentAction)
            {
                case CurrentAction.ExtractingProjectFolder:  // remote -> disk transfer
                    return 0;

                case CurrentAction.ExtractingProjectZip: // disk -> disk transfer
                    // Project unzip fills 0..50 when training sets follow, otherwise the whole
                    // 0..100; 60% becomes 30 or 60.
                    return _withTrainingSet ? (progressPercentage / 2) : progressPercentage; // 0% -> 50%

                case CurrentAction.ExtractingTrainingSets:  // remote -> disk transfer
                    return 50;

                case CurrentAction.ExtractingTrainingSetZip: // disk -> disk transfer
                    return 50 + (progressPercentage / 2); // 50% -> 100%

                default:
                    return 0;
            }
        }

        private static ProjectInfo GetProjectInfo(ProjectDefinition projectDefinition, string projectFileName, long totalSize)
        {
            var categoryIdentity = new CategoryIdentity(projectDefinition.Info.Category.Id, projectDefinition.Info.Category.Name);
            // Checked-in and locked state are derived here from the status code and from whether
            // LockedBy is set.
            var result = new ProjectInfo(new System.IO.FileInfo(projectFileName), projectDefinition.Identity.Id, (decimal)projectDefinition.Identity.Version, projectDefinition.Info.Status == (int)Agility.Sdk.Model.Capture.ProjectState.CheckedIn, projectDefinition.Name, categoryIdentity, projectDefinition.Info.LockedBy != null, projectDefinition.Info.IsReadOnly,
                projectDefinition.Info.IsLimitedToOnlineLearning, (ProjectType)projectDefinition.Info.ProjectType, (ProjectLicenseFeatures)projectDefinition.Info.UsedLicenseFeatures, projectDefinition.Info.LastModifiedProjectFile, totalSize,
                projectDefinition.Info.IsCaptureSolutionProject, projectDefinition.Info.QuickClassificationBaseDocTypeId, (SourceControlItemStatus)projectDefinition.Info.SourceControlStatus, projectDefinition.Info.IsSimpleProject);

            // Required licenses are optional in the info; with none, the result keeps no license
            // identities.
            if (projectDefinition.Info.RequiredLicenses != null)
            {
                result.SetRequiredLicenseIdentities(ConvertFromSdk(projectDefinition.Info.RequiredLicenses));
            }

            return result;
        }

        private static IList<LicenseIdentity> ConvertFromSdk(LicenseIdentityCollection licenseIdentities)
        {
            List<LicenseIdentity> licenses = new List<LicenseIdentity>();

            foreach (var licenseIdUniqueItem in licenseIdentities)
            {
                var licenseIdentity = new LicenseIdentity()
                    {
                        Id = licenseIdUniqueItem.Id,
                        Name = licenseIdUniqueItem.Name
                    };
                licenses.Add(licenseIdentity);
            }

            return licenses;
        }

        public void ReplaceConfigurationSet(DirectoryInfo projectDir, string configurationSet)
        {
            // Project written by CBR 4.5 or later
            if (!string.IsNullOrEmpty(configurationSet))
            {
                // Configuration Sets directory must exist
                var directory = Path.Combine(projectDir.FullName, "Configuration Sets");
                // CreateDirectory does nothing if the folder exists, so repeated downloads into
                // the same folder work.
                Directory.CreateDirectory(directory);

                // this name needs to be there, otherwise the CapturePro loader does not load the configuration set
                var filePath = Path.Combine(directory, "Transformation_DefaultTAConfigSet.xml");

                // Overwrites any configuration set file of the same name that the project folder
                // zip unpacked.
                File.WriteAllText(filePath, configurationSet);
            }
        }
    }
}
