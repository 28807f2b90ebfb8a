/*
 * Exposes project and asset transfers against a remote repository: loading, exporting, saving and
 * importing projects, uploading assets and deleting benchmark sets. The constructor builds every
 * service client once from the endpoint configuration, and the instance reuses them for all calls.
 * Each project operation first requires a session, then creates a fresh ProjectTransfer over those
 * clients and subscribes OnProgressChangedProxy so progress and cancellation reach this class's
 * own ProgressChangedEvent. Service faults and server system exceptions are caught around the
 * remote work and turned into repository exceptions, usually after tracing. Save and import then
 * build a result from the caller's data plus the highest stored version, which is looked up after
 * the transfer.
 */
using System;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.ServiceModel;
using Agility.Sdk.Model.Assets;
using Agility.Server.Common.ErrorHandling;
using Galtarix.CEBPM.Server.Repository.Connector.Diagnostics;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;
using CaptureProjectInfo = Agility.Sdk.Model.Capture.ProjectInfo;
using Session = Agility.Sdk.Model.Users.Session;
using Category = Agility.Sdk.Model.Categories.Category;
using IAssetService = Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces.IAssetService;
using AgilityServerCommonException = Agility.Server.Common.ErrorHandling.SystemException;

namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
    /// <summary>
    /// Holds no per-call state apart from the session and the clients; each operation creates its
    /// own ProjectTransfer or AssetUploader, so consecutive calls do not share transfer objects.
    /// </summary>
    internal class ProjectTransferService : IProjectTransferService
    {
        /// <summary>
        /// Passed as the AssetType of the identity in DeleteBenchmarkSet; it is the only place in
        /// this class where an asset type is set.
        /// </summary>
        private const int BenchmarkAssetType = 9;
        /// <summary>
        /// Static, so all instances write to the same trace source; event ids 1 and 3 mark progress
        /// steps and 4 marks errors, with 2 used by HandleExceptions.
        /// </summary>
        private static readonly TraceSource TraceSource = Logger.GetTransConfLogger().Source;

        /// <summary>
        /// Can be null because the constructor does not check it; every public operation tests it
        /// first and throws MissingSession before touching any service.
        /// </summary>
        private readonly Session _projectBuilderSession;
        /// <summary>
        /// Supplies the size limits given to transfers and uploads, the megabyte limit attached to
        /// size errors, and the version list used to fill in the highest version after a save or
        /// import.
        /// </summary>
        private readonly IProjectInformationService _projectInformationService;

        /// <summary>
        /// Used for the project-information lookup in GetValidatedProjectIdentity and handed to
        /// each ProjectTransfer along with the streamed client.
        /// </summary>
        private readonly ICaptureProjectService _captureProjectService;
        /// <summary>
        /// Separate streamed client; AssetUploader receives only this one, while ProjectTransfer
        /// receives both project clients.
        /// </summary>
        private readonly ICaptureProjectService _streamedCaptureProjectService;
        /// <summary>
        /// Used only as a constructor argument for ProjectTransfer.
        /// </summary>
        private readonly ICaptureConfigurationService _transConfService;
        /// <summary>
        /// Used only by Load to resolve the category name of a downloaded project.
        /// </summary>
        private readonly ICategoryService _categoryService;
        /// <summary>
        /// Used only by DeleteBenchmarkSet.
        /// </summary>
        private readonly IAssetService _assetService;

        /// <summary>
        /// Raised from OnProgressChangedProxy with this service as sender; a subscriber that sets
        /// Cancel has the value copied back to the event args of the running transfer.
        /// </summary>
        public event EventHandler<ProgressChangedEventArgs> ProgressChangedEvent;

        /// <summary>
        /// All five clients are created here from the same endpoint configuration, so a changed
        /// endpoint needs a new instance of this service.
        /// </summary>
        public ProjectTransferService(Session projectBuilderSession, TotalAgilityEndpointConfiguration endpointConfiguration, IProjectInformationService projectInformationService)
        {
            _projectBuilderSession = projectBuilderSession;
            _projectInformationService = projectInformationService;
            _captureProjectService = TotalAgilityServiceFactory.GetProjectService(endpointConfiguration);
            _streamedCaptureProjectService = TotalAgilityServiceFactory.GetStreamedProjectService(endpointConfiguration);
            _transConfService = TotalAgilityServiceFactory.GetConfigurationService(endpointConfiguration);
            _categoryService = TotalAgilityServiceFactory.GetCategoryService(endpointConfiguration);
            _assetService = TotalAgilityServiceFactory.GetAssetService(endpointConfiguration);
        }

        /// <summary>
        /// Always loads the training set; passing null callbacks is accepted because the
        /// one-argument overload does exactly that.
        /// </summary>
        public ProjectInfo Load(ProjectIdentity identity, IDocSetFuncs docSetCallbacks)
        {
            return Load(identity, docSetCallbacks, true);
        }

        /// <summary>
        /// Chains through the two-argument overload, so the training set is loaded with no
        /// document-set callbacks.
        /// </summary>
        public ProjectInfo Load(ProjectIdentity identity)
        {
            return Load(identity, null);
        }

        /// <summary>
        /// The only entry point that passes false, which routes the private Load to
        /// DownloadProjectWithoutTrainingSet and ignores callbacks.
        /// </summary>
        public ProjectInfo LoadWithoutTrainingSet(ProjectIdentity identity)
        {
            return Load(identity, null, false);
        }

        /// <summary>
        /// Downloads the project, then fetches the category name and stores it on the returned
        /// info; a failure in either step goes through the same fault mapping, so a missing
        /// category also surfaces as a repository exception.
        /// </summary>
        private ProjectInfo Load(ProjectIdentity identity, IDocSetFuncs docSetCallbacks, bool loadTrainingSet)
        {
            TraceSource.TraceEvent(TraceEventType.Verbose, 1, "Load({0} / ({1})): Enter", identity.Name, identity.Id);

            // Checked before the try block, so this exception is thrown directly and is not traced
            // as an error.
            if (_projectBuilderSession == null)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.MissingSession);
            }

            ProjectInfo info;

            try
            {
                // A new transfer per call; its progress is forwarded through the proxy only for
                // the duration of this download.
                var transfer = new ProjectTransfer(_captureProjectService, _streamedCaptureProjectService, _transConfService, _projectBuilderSession);
                transfer.ProgressChangedEvent += OnProgressChangedProxy;

                // VSO #51679: CAP-18012: PCT - Provide parameter in IProjectRepository interface for not to load Training set in LoadProject method

                info = loadTrainingSet ? transfer.DownloadProject(identity, null, docSetCallbacks) : transfer.DownloadProjectWithoutTrainingSet(identity);

                // FileInfo is expected to be set by the download, since its FullName is read here
                // before any category lookup.
                TraceSource.TraceEvent(TraceEventType.Verbose, 3, "Downloaded the project to '{0}'", info.FileInfo.FullName);

                // Only the Id is set on the lookup identity; the name comes back from the category
                // service and replaces whatever name the info had.
                var categoryIdentity = new Agility.Sdk.Model.Categories.CategoryIdentity() { Id = info.CategoryId.Id };
                Category category = _categoryService.GetCategory(_projectBuilderSession.SessionId, categoryIdentity);
                info.SetCategoryName(category.Identity.Name);

                //868717 - CAP-17597 - Default selected category is not getting saved issues
                TraceSource.TraceEvent(TraceEventType.Verbose, 3, "ProjectRepositoryConnector::Load: Fetched the category name for the project.");
            }
            catch (FaultException exception)
            {
                // Argument {4} is the newline and {5} the stack trace, so the message, then the
                // trace, appear on separate lines after the project name, id and version.
                TraceSource.TraceEvent(
                    TraceEventType.Error,
                    4,
                    "A fault exception occurred while trying to load the project '{0}' ({1}/{2}):{4}Message: '{3}'{4}{5}",
                    identity.Name,
                    identity.Id,
                    identity.Version,
                    exception.Message,
                    Environment.NewLine,
                    exception.StackTrace);

                // Fault codes are tested in order and the first match wins; any code not listed
                // here becomes FatalServerError, so callers only see repository errors.
                if (ErrorHandler.Compare(exception, ErrorCode.NO_SUCH_PROJECT)) throw ErrorHandler.CreateRepositoryException(RepositoryError.ProjectNotFound, exception);
                else if (ErrorHandler.Compare(exception, ErrorCode.SESSION_EXPIRED)) throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionExpired, exception);
                else if (ErrorHandler.Compare(exception, ErrorCode.PROJECT_IS_LARGER_THEN_ALLOWED)) 
                {
                    var repositoryException = ErrorHandler.CreateRepositoryException(RepositoryError.ProjectSizeLimitExceededError, exception);
                    // The size limit in megabytes is fetched from the information service at
                    // failure time and attached to the exception data so the caller can report the
                    // allowed size.
                    repositoryException.Data[RepositoryExceptionData.MaximumProjectUploadSizeAllowedInMegaBytes] = this._projectInformationService.GetMaximumProjectSizeInMegaByte();
                    throw repositoryException;
                }
                else throw ErrorHandler.CreateRepositoryException(RepositoryError.FatalServerError, exception);
            }
            catch (AgilityServerCommonException exception)
            {
                // Same layout as the fault trace above, but for server system exceptions, which
                // are converted wholesale rather than mapped code by code.
                TraceSource.TraceEvent(
                    TraceEventType.Error,
                    4,
                    "A system exception occurred while trying to load the project '{0}' ({1}/{2}):{4}Message: '{3}'{4}{5}",
                    identity.Name,
                    identity.Id,
                    identity.Version,
                    exception.Message,
                    Environment.NewLine,
                    exception.StackTrace);
                // Exceptions of any other type are not caught and leave Load unchanged.
                throw ErrorHandler.CreateFromSystemException(exception);
            }

            // Reached only when both download and category lookup succeed.
            TraceSource.TraceEvent(TraceEventType.Information, 1, "Load({0} / ({1})): Exit", identity.Name, identity.Id);
            return info;
        }

        /// <summary>
        /// Downloads the project into a new, uniquely named subfolder of exportpath; the export
        /// path itself must already exist, and no ProjectInfo is returned.
        /// </summary>
        public void Export(ProjectIdentity identity, string exportpath, IDocSetFuncs docSetCallbacks)
        {
            if (_projectBuilderSession == null)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.MissingSession);
            }

            // The existence check happens before the server is contacted, so an invalid path fails
            // without a remote call.
            if (!new DirectoryInfo(exportpath).Exists)
            {
                throw new DirectoryNotFoundException(exportpath);
            }

            // Asks the server for the project's current information and rebuilds the identity from
            // it; faults here are translated by HandleExceptions, outside the try block below.
            ProjectIdentity projectIdentity = this.GetValidatedProjectIdentity(identity);

            int counter = 0;
            // The folder name uses the validated name and the version formatted with three
            // decimals in invariant culture; for name "Invoices" and version 2.5 this gives
            // "Invoices_2.500".
            string tempfolder = Path.Combine(exportpath, string.Format(CultureInfo.InvariantCulture, "{0}_{1:0.000}", projectIdentity.Name, projectIdentity.Version));
            // If that folder exists a numeric suffix is appended, starting at 0:
            // "Invoices_2.500_0", then "Invoices_2.500_1", until an unused name is found.
            while (Directory.Exists(tempfolder))
            {
                tempfolder = Path.Combine(exportpath, string.Format(CultureInfo.InvariantCulture, "{0}_{1:0.000}_{2}", projectIdentity.Name, projectIdentity.Version, counter));
                counter++;
            }

            // The folder is created before the download starts, so the download writes into an
            // empty directory.
            var targetDirectory = new DirectoryInfo(tempfolder);
            targetDirectory.Create();

            try
            {
                var transfer = new ProjectTransfer(_captureProjectService, _streamedCaptureProjectService, _transConfService, _projectBuilderSession);
                transfer.ProgressChangedEvent += OnProgressChangedProxy;

                // The download is requested with the identity passed in by the caller, while the
                // folder name above comes from the validated identity.
                transfer.DownloadProject(identity, targetDirectory, docSetCallbacks);
            }
            catch (FaultException exception)
            {
                // Unlike Load, this mapping also turns NO_SUCH_OPERATION into
                // BadClientRequestError; nothing is traced in this handler.
                if (ErrorHandler.Compare(exception, ErrorCode.NO_SUCH_PROJECT)) throw ErrorHandler.CreateRepositoryException(RepositoryError.ProjectNotFound, exception);
                else if (ErrorHandler.Compare(exception, ErrorCode.NO_SUCH_OPERATION)) throw ErrorHandler.CreateRepositoryException(RepositoryError.BadClientRequestError, exception);
                else if (ErrorHandler.Compare(exception, ErrorCode.SESSION_EXPIRED)) throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionExpired, exception);
                else if (ErrorHandler.Compare(exception, ErrorCode.PROJECT_IS_LARGER_THEN_ALLOWED))
                {
                    var repositoryException = ErrorHandler.CreateRepositoryException(RepositoryError.ProjectSizeLimitExceededError, exception);
                    repositoryException.Data[RepositoryExceptionData.MaximumProjectUploadSizeAllowedInMegaBytes] = this._projectInformationService.GetMaximumProjectSizeInMegaByte();
                    throw repositoryException;
                }
                else throw ErrorHandler.CreateRepositoryException(RepositoryError.FatalServerError, exception);
            }
            catch (AgilityServerCommonException exception)
            {
                // Server system exceptions are converted without tracing.
                throw ErrorHandler.CreateFromSystemException(exception);
            }
        }

        /// <summary>
        /// Exports with no document-set callbacks.
        /// </summary>
        public void Export(ProjectIdentity identity, string exportpath)
        {
            Export(identity, exportpath, null);
        }

        /// <summary>
        /// Uploads the project and returns a new ProjectInfo rather than the one from the transfer:
        /// most fields are copied from the input, the version is the highest stored version, and
        /// the size comes from the upload result.
        /// </summary>
        public ProjectInfo Save(ProjectInfo projectInfo)
        {
            // Identity may be null here, so the id and version arguments fall back to null; the
            // version is boxed to object so both branches of the conditional have the same type.
            TraceSource.TraceEvent(
                TraceEventType.Information,
                1,
                "ProjectRepositoryConnector:Save project {0} ({1}/{2})",
                projectInfo.Name,
                projectInfo.Identity != null ? projectInfo.Identity.Id : null,
                projectInfo.Identity != null ? (object)projectInfo.Identity.Version : null);

            if (_projectBuilderSession == null)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.MissingSession);
            }

            // A save needs an existing identity with a non-empty id; a null or empty id is
            // rejected before any upload.
            if (projectInfo.Identity == null || string.IsNullOrEmpty(projectInfo.Identity.Id))
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.MissingParameter);
            }

            ProjectInfo projectInfoResult;

            try
            {
                var transfer = new ProjectTransfer(_captureProjectService, _streamedCaptureProjectService, _transConfService, _projectBuilderSession);
                transfer.ProgressChangedEvent += OnProgressChangedProxy;
                // The byte limit is read from the information service on each save and set before
                // UploadProject, so the transfer can enforce it.
                transfer.MaximumProjectSizeInBytes = this._projectInformationService.GetMaximumProjectSizeInBytes();
                projectInfoResult = transfer.UploadProject(projectInfo);
                TraceSource.TraceEvent(TraceEventType.Information, 1, "Upload of the project was successful.");
            }
            catch (FaultException exception)
            {
                // CORRUPT_PROJECT and OLD_SERVER_VERSION are only tested after the fault already
                // matches BAD_PROJECT; a BAD_PROJECT fault matching neither becomes
                // InvalidProject.
                if (ErrorHandler.Compare(exception, ErrorCode.BAD_IDENTITY)) throw ErrorHandler.CreateRepositoryException(RepositoryError.InvalidIdentity, exception);
                else if (ErrorHandler.Compare(exception, ErrorCode.BAD_PROJECT))
                {
                    if (ErrorHandler.Compare(exception, ErrorCode.CORRUPT_PROJECT)) throw ErrorHandler.CreateRepositoryException(RepositoryError.CorruptProject, exception);
                    else if (ErrorHandler.Compare(exception, ErrorCode.OLD_SERVER_VERSION)) throw ErrorHandler.CreateRepositoryException(RepositoryError.ProjectVersionNotSupported, exception);
                    else throw ErrorHandler.CreateRepositoryException(RepositoryError.InvalidProject, exception);
                }
                else if (ErrorHandler.Compare(exception, ErrorCode.SESSION_EXPIRED)) throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionExpired, exception);
                else throw ErrorHandler.CreateRepositoryException(RepositoryError.FatalServerError, exception);
            }
            catch (AgilityServerCommonException exception)
            {
                throw ErrorHandler.CreateFromSystemException(exception);
            }

            // Runs outside the try block, so its failures are not mapped; Max on an empty version
            // list throws InvalidOperationException, so at least one version must exist once the
            // upload has succeeded.
            decimal maxversion = this._projectInformationService.GetProjectVersions(projectInfoResult.Identity).Max();
            // The id is taken from the input identity; the save time is local DateTime.Now, and
            // TotalProjectSize is the only field taken from the upload result.
            ProjectInfo result = new ProjectInfo(
                projectInfo.FileInfo,
                projectInfo.Identity.Id,
                maxversion,
                projectInfo.Released,
                projectInfo.Name,
                projectInfo.CategoryId,
                true,
                projectInfo.ReadOnly,
                projectInfo.LimitedToOnlineLearning,
                projectInfo.ProjectType,
                projectInfo.LicenseFeatures,
                DateTime.Now,
                projectInfoResult.TotalProjectSize,
                projectInfo.IsCaptureSolutionProject,
                projectInfo.QuickClassificationBaseClassId,
                projectInfo.SourceControlItemStatus,
                projectInfo.IsSimpleProject);

            // Required licenses are copied only when present, leaving the new info's default
            // otherwise.
            if (projectInfo.RequiredLicenses != null)
            {
                result.SetRequiredLicenseIdentities(projectInfo.RequiredLicenses);
            }

            return result;
        }


        /// <summary>
        /// Imports a project into the repository.
        /// </summary>
        /// <param name="projectInfo">Project information.</param>
        /// <returns>The project info from the project that was put into the repository.</returns>
        public ProjectInfo Import(ProjectInfo projectInfo)
        {
            // Delegates with an empty folder type name; the public overload with a folder name
            // rejects the empty string, so this is the only path that passes it.
            return InternalImport(projectInfo, string.Empty);
        }

        /// <summary>
        /// Imports a project to a project folder into the repository.
        /// </summary>
        /// <param name="projectInfo">Project information.</param>
        /// <param name="folderTypeName">The name of the folder.</param>
        /// <returns>The project info from the project that was put into the repository.</returns>
        public ProjectInfo Import(ProjectInfo projectInfo, string folderTypeName)
        {
            // Rejects both null and empty, reporting either case as ArgumentNullException for
            // folderTypeName.
            if (string.IsNullOrEmpty(folderTypeName))
            {
                throw new ArgumentNullException("folderTypeName", "The name of the folder type has to be supplied.");
            }

            return InternalImport(projectInfo, folderTypeName);
        }

        /// <summary>
        /// Shared import path: it uploads through ProjectTransfer.Import with the size limit set,
        /// maps failures, then builds the result like Save but with the id taken from the import
        /// result, because an import can yield a new identity.
        /// </summary>
        private ProjectInfo InternalImport(ProjectInfo projectInfo, string folderTypeName)
        {
            if (_projectBuilderSession == null)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.MissingSession);
            }

            ProjectInfo importResult;

            try
            {
                var transfer = new ProjectTransfer(_captureProjectService, _streamedCaptureProjectService, _transConfService, _projectBuilderSession);
                transfer.ProgressChangedEvent += OnProgressChangedProxy;
                // The byte limit must be set before Import is called, just as in Save.
                transfer.MaximumProjectSizeInBytes = this._projectInformationService.GetMaximumProjectSizeInBytes();
                importResult = transfer.Import(projectInfo, folderTypeName);
            }
            catch (FaultException exception)
            {
                // The codes are tested flat and in order, so a fault that matches BAD_PROJECT is
                // reported as InvalidProject before CORRUPT_PROJECT or OLD_SERVER_VERSION are
                // checked.
                if (ErrorHandler.Compare(exception, ErrorCode.BAD_IDENTITY)) throw ErrorHandler.CreateRepositoryException(RepositoryError.InvalidIdentity, exception);
                else if (ErrorHandler.Compare(exception, ErrorCode.BAD_PROJECT)) throw ErrorHandler.CreateRepositoryException(RepositoryError.InvalidProject, exception);
                else if (ErrorHandler.Compare(exception, ErrorCode.CORRUPT_PROJECT)) throw ErrorHandler.CreateRepositoryException(RepositoryError.CorruptProject, exception);
                else if (ErrorHandler.Compare(exception, ErrorCode.OLD_SERVER_VERSION)) throw ErrorHandler.CreateRepositoryException(RepositoryError.ProjectVersionNotSupported, exception);
                else if (ErrorHandler.Compare(exception, ErrorCode.SESSION_EXPIRED)) throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionExpired, exception);
                else throw ErrorHandler.CreateRepositoryException(RepositoryError.FatalServerError, exception);
            }
            catch (AgilityServerCommonException exception)
            {
                throw ErrorHandler.CreateFromSystemException(exception);
            }
            catch (ProtocolException exception)
            {
                // Protocol-level failures of the service call are reported as ImportFailed.
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ImportFailed, exception);
            }
            catch (IOException exception)
            {
                // Builds the message from the IO error, for example "A file could not be read:
                // Access denied"; it is passed with the ImportFailedNoMemoryAvailableForImport
                // error.
                string message = string.Format(CultureInfo.InvariantCulture, "A file could not be read: {0}", exception.Message);
                throw ErrorHandler.CreateRepositoryException(RepositoryError.ImportFailedNoMemoryAvailableForImport, exception, message);
            }

            // The version lookup uses the identity returned by the import, not the caller's, and
            // is not covered by the mapping above.
            decimal maxversion = this._projectInformationService.GetProjectVersions(importResult.Identity).Max();

            // Name, category and flags come from the caller's info, while id and size come from
            // the import result.
            var result = new ProjectInfo(
                projectInfo.FileInfo,
                importResult.Identity.Id,
                maxversion,
                projectInfo.Released,
                projectInfo.Name,
                projectInfo.CategoryId,
                true,
                projectInfo.ReadOnly,
                projectInfo.LimitedToOnlineLearning,
                projectInfo.ProjectType,
                projectInfo.LicenseFeatures,
                DateTime.Now,
                importResult.TotalProjectSize,
                projectInfo.IsCaptureSolutionProject,
                projectInfo.QuickClassificationBaseClassId,
                projectInfo.SourceControlItemStatus,
                projectInfo.IsSimpleProject);

            if (projectInfo.RequiredLicenses != null)
            {
                result.SetRequiredLicenseIdentities(projectInfo.RequiredLicenses);
            }

            return result;
        }

        /// <summary>
        /// Uploads an asset to the repository. Assets would be images for documentation.
        /// </summary>
        /// <param name="folder">The folder the asset lies in.</param>
        /// <param name="name">Name of the asset.</param>
        /// <param name="description">Description of the purpose of the asset.</param>
        /// <param name="id">Id of the asset.</param>
        /// <param name="categoryId">Category Id to group assets.</param>
        /// <param name="overwrite">Whether the asset could be overwritten if it's already existing.</param>
        /// <returns>The version of the asset.</returns>
        public long UploadAsset(string folder, string name, string description, string id, string categoryId, bool overwrite)
        {
            // Uploads a single asset through AssetUploader on the streamed client and returns the
            // value from Upload; the trace pair Start/Stop brackets only successful uploads.
            TraceSource.TraceEvent(TraceEventType.Information, 1, "ProjectRepositoryConnector: Upload asset {0}: Start", name);

            if (_projectBuilderSession == null)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.MissingSession);
            }

            long result;

            // CAP-20826: Switching to Total Agility for Asset Upload
            try
            {
                // The uploader gets only the streamed client and the session, not the size limits
                // from the information service.
                var uploader = new AssetUploader(_streamedCaptureProjectService, _projectBuilderSession);
                // Same effect as subscribing with +=: the proxy is combined with any handler
                // already on the uploader, so asset progress reaches ProgressChangedEvent.
                uploader.ProgressChangedEvent = (EventHandler<ProgressChangedEventArgs>)Delegate.Combine(uploader.ProgressChangedEvent, new EventHandler<ProgressChangedEventArgs>(this.OnProgressChangedProxy));
                // A fixed maximum size is set here instead of the configured project limit used by
                // Save and Import.
                uploader.MaximumAssetSizeInBytes = 2147483591L;
                // The overwrite flag and all identifying strings are passed through unchecked.
                result = uploader.Upload(folder, name, description, id, categoryId, overwrite);
            }
            catch (FaultException exception)
            {
                TraceSource.TraceEvent(
                    TraceEventType.Error,
                    4,
                    "A fault exception occurred while trying to upload the asset '{0}':{2}Message: '{1}'{2}{3}",
                    name,
                    exception.Message,
                    Environment.NewLine,
                    exception.StackTrace);

                // The customer should not be shown any internal errors from the server.
                if (ErrorHandler.Compare(exception, ErrorCode.SESSION_EXPIRED)) throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionExpired, exception);
                else if (ErrorHandler.Compare(exception, ErrorCode.PROJECT_IS_LARGER_THEN_ALLOWED))
                {
                    // A size fault is reported with the project megabyte limit attached, even
                    // though the uploader was given its own fixed limit.
                    var repositoryException = ErrorHandler.CreateRepositoryException(RepositoryError.ProjectSizeLimitExceededError, exception);
                    repositoryException.Data[RepositoryExceptionData.MaximumProjectUploadSizeAllowedInMegaBytes] = this._projectInformationService.GetMaximumProjectSizeInMegaByte();
                    throw repositoryException;
                }
                else throw ErrorHandler.CreateRepositoryException(RepositoryError.FatalServerError, exception);
            }
            catch (AgilityServerCommonException exception)
            {
                TraceSource.TraceEvent(
                    TraceEventType.Error,
                    4,
                    "A system exception occurred while trying to upload the asset '{0}':{2}Message: '{1}'{2}{3}",
                    name,
                    exception.Message,
                    Environment.NewLine,
                    exception.StackTrace);
                throw ErrorHandler.CreateFromSystemException(exception);
            }

            TraceSource.TraceEvent(TraceEventType.Information, 1, "ProjectRepositoryConnector: Upload asset {0}: Stop", name);

            return result;
        }

        /// <summary>
        /// Delete a benchmark set in the repository.
        /// </summary>
        /// <param name="name">Name of the benchmark set.</param>
        /// <param name="id">Id of the benchmark set.</param>
        public void DeleteBenchmarkSet(string name, string id)
        {
            // Deletes the benchmark set as an asset identified by name, id and the benchmark asset
            // type; there is no return value, and Stop is traced only on success.
            TraceSource.TraceEvent(TraceEventType.Information, 1, "ProjectRepositoryConnector: Delete benchmark set {0}: Start", name);

            if (_projectBuilderSession == null)
            {
                throw ErrorHandler.CreateRepositoryException(RepositoryError.MissingSession);
            }

            // Unlike the other operations, no transfer object is created; the asset service is
            // called directly with the session id.
            try
            {
                // CAP-20826: Switching to Total Agility for Asset Upload
                _assetService.DeleteAsset(_projectBuilderSession.SessionId, new AssetIdentity { Name = name, Id = id, AssetType = BenchmarkAssetType });
            }
            catch (FaultException exception)
            {
                // CAPTURE_BENCHMARK_IN_USE is checked first and becomes BenchmarkSetInUse, so
                // callers can tell a set still referenced from other server errors.
                TraceSource.TraceEvent(
                    TraceEventType.Error,
                    4,
                    "A fault exception occurred while trying to delete the benchmark set '{0}':{2}Message: '{1}'{2}{3}",
                    name,
                    exception.Message,
                    Environment.NewLine,
                    exception.StackTrace);

                // The customer should not be shown any internal errors from the server.
                if (ErrorHandler.Compare(exception, ErrorCode.CAPTURE_BENCHMARK_IN_USE)) throw ErrorHandler.CreateRepositoryException(RepositoryError.BenchmarkSetInUse, exception);
                else if (ErrorHandler.Compare(exception, ErrorCode.SESSION_EXPIRED)) throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionExpired, exception);
                else throw ErrorHandler.CreateRepositoryException(RepositoryError.FatalServerError, exception);
            }
            catch (AgilityServerCommonException exception)
            {
                TraceSource.TraceEvent(
                    TraceEventType.Error,
                    4,
                    "A system exception occurred while trying to delete the benchmark set '{0}':{2}Message: '{1}'{2}{3}",
                    name,
                    exception.Message,
                    Environment.NewLine,
                    exception.StackTrace);
                throw ErrorHandler.CreateFromSystemException(exception);
            }

            TraceSource.TraceEvent(TraceEventType.Information, 1, "ProjectRepositoryConnector: Delete benchmark set {0}: Stop", name);
        }

        /// <summary>
        /// Event handler that gets called when the progress of a transfer changes.
        /// </summary>
        /// <param name="sender">Sender of the event.</param>
        /// <param name="e">The parameters of the Changed event that occurred.</param>
        private void OnProgressChangedProxy(object sender, ProgressChangedEventArgs e)
        {
            // Without subscribers the event is not re-raised and e.Cancel keeps the value the
            // transfer set.
            if (ProgressChangedEvent != null)
            {
                // A new args object is raised so subscribers see this service as sender; the
                // percentage and current Cancel value are copied over.
                var progressChangedEventArgs = new ProgressChangedEventArgs(e.ProgressPercentage, e.Cancel);
                ProgressChangedEvent(this, progressChangedEventArgs);
                // Copying Cancel back lets a subscriber stop the running transfer or upload.
                e.Cancel = progressChangedEventArgs.Cancel;
            }
        }

        /// <summary>
        /// Looks up the project by id and version and returns an identity built from the server's
        /// answer, so the name and version reflect what the server reports rather than what the
        /// caller passed.
        /// </summary>
        private ProjectIdentity GetValidatedProjectIdentity(ProjectIdentity projectIdentity)
        {
            CaptureProjectInfo latestProjectInformation = null;
            try {
                // The repository identity uses decimal versions while the capture model uses
                // double, so the version is converted both ways here and on the return line.
                latestProjectInformation = _captureProjectService.GetProjectInformation(_projectBuilderSession.SessionId, new Agility.Sdk.Model.Capture.ProjectIdentity { Id = projectIdentity.Id, Version = (double)projectIdentity.Version });
            }
            catch (Exception e) {
                // HandleExceptions throws on every branch, so control never returns here with the
                // information still null.
                this.HandleExceptions(e);
            }
            // Returns a new identity; the caller's identity object is not modified.
            return new ProjectIdentity(latestProjectInformation.Identity.Id, (decimal)latestProjectInformation.Identity.Version, latestProjectInformation.Name);
        }

        /// <summary>
        /// Translates exceptions from GetValidatedProjectIdentity and always throws; the type
        /// checks compare exact runtime types, so only exceptions whose type is exactly
        /// FaultException or exactly the server system exception are mapped.
        /// </summary>
        private void HandleExceptions(Exception exception) {
            // A subclass of FaultException fails this exact-type test and falls through to the
            // final branch.
            if (exception.GetType() == typeof(FaultException)) {
                FaultException faultException = exception as FaultException;
                TraceSource.TraceEvent(TraceEventType.Error, 2, "ProjectRepositoryConnector::GetValidatedProjectIdentity threw fault exception: {0}", faultException.Message);
                if (ErrorHandler.Compare(faultException, ErrorCode.NO_SUCH_PROJECT)) {
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.ProjectNotFound, faultException);
                }
                else if (ErrorHandler.Compare(faultException, ErrorCode.SESSION_EXPIRED)) {
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.SessionExpired, faultException);
                }
                else {
                    throw ErrorHandler.CreateRepositoryException(RepositoryError.FatalServerError, faultException);
                }
            }
            else if (exception.GetType() == typeof(AgilityServerCommonException)) {
                // Traced with event id 2, then converted the same way as in the other operations.
                AgilityServerCommonException systemException = exception as AgilityServerCommonException;
                TraceSource.TraceEvent(TraceEventType.Error, 2, "ProjectRepositoryConnector::GetValidatedProjectIdentity threw system exception: {0}", systemException.Message);
                throw ErrorHandler.CreateFromSystemException(systemException);
            }
            else {
                // Every other exception, including derived fault types, is rethrown as the same
                // object.
                throw exception;
            }
        }
    }
}
