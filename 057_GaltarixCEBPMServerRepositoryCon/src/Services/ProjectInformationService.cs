/*
 * Reads project metadata from the capture project service and turns it into TransConf ProjectInfo
 * objects; it also reports the maximum project size from the client service. Remote failures are
 * translated into repository errors. Protocol and faulted-channel errors become
 * CommunicationFailure, known fault codes pick a specific error, and other faults become
 * EnvironmentProblem. Versions travel as double on the wire and as decimal here, so identities are
 * cast on the way out and results are converted on the way back.
 */
using System.Collections.Generic;
using System.ServiceModel;
using Agility.Server.Common.ErrorHandling;
using Agility.Server.Core.Model.Enums;
using Agility.Sdk.Model.Capture;
using Agility.Sdk.Model.Users;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;
using CaptureProjectIdentity = Agility.Sdk.Model.Capture.ProjectIdentity;
using CaptureProjectInfo = Agility.Sdk.Model.Capture.ProjectInfo;
using ICaptureProjectService = Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces.ICaptureProjectService;
using TransConfProjectIdentity = Galtarix.TransConf.Repository.Interface.ProjectIdentity;
using ProjectInfo = Galtarix.TransConf.Repository.Interface.ProjectInfo;
using LicenseIdentity = Galtarix.TransConf.Repository.Interface.LicenseIdentity;
using CategoryIdentity = Galtarix.TransConf.Repository.Interface.CategoryIdentity;
using System;
using System.Diagnostics;
using System.Linq;
using System.ServiceModel;
using Galtarix.CEBPM.Server.Repository.Connector.Diagnostics;
using Agility.Server.Common.ErrorHandling;

namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
	internal class ProjectInformationService : IProjectInformationService
	{
		private readonly Session _projectBuilderSession;
		private readonly TotalAgilityEndpointConfiguration _endpointConfig;
		/// <summary>
		/// Created once per instance from the endpoint configuration and reused by every method;
		/// the client service for size limits is fetched per call instead.
		/// </summary>
		private readonly ICaptureProjectService _captureProjectService;
		private static readonly TraceSource TraceSource = Logger.GetTransConfLogger().Source;

		public ProjectInformationService(Session projectBuilderSession, TotalAgilityEndpointConfiguration endpointConfig)
		{
			_projectBuilderSession = projectBuilderSession;
			_endpointConfig = endpointConfig;
			_captureProjectService = TotalAgilityServiceFactory.GetProjectService(_endpointConfig);
		}

		public ProjectInfo GetProjectInformation(TransConfProjectIdentity identity)
		{
			if (_projectBuilderSession == null)
				throw ErrorHandler.CreateRepositoryException(
					RepositoryError.SessionDisconnected,
					null);
			// The decimal version is cast to double for the SDK identity, so 2m is sent as 2.0.
			var tenantProjectIdentity = new CaptureProjectIdentity { Id = identity.Id, Version = (double)identity.Version };
			ProjectInfo projectInfo;
			try
			{
				projectInfo = Convert(_captureProjectService.GetProjectInformation(
					_projectBuilderSession.SessionId,
					tenantProjectIdentity));
			}
			catch (ProtocolException ex)
			{
				throw ErrorHandler.CreateRepositoryException(RepositoryError.CommunicationFailure, ex, "");
			}
			catch (FaultException ex)
			{
				// Fault codes are tested in order: SDS_NOT_CONNECTED maps to SdsNotConfigured, a
				// running migration or a Postgres connectivity error both map to
				// TenantNotAvailable, and any other fault maps to EnvironmentProblem.
				if (ErrorHandler.Compare(ex, ErrorCode.SDS_NOT_CONNECTED))
					throw ErrorHandler.CreateRepositoryException(RepositoryError.SdsNotConfigured, ex, "");
				if (ErrorHandler.Compare(ex, ErrorCode.SystemMigrationInProgress))
					throw ErrorHandler.CreateRepositoryException(RepositoryError.TenantNotAvailable, ex, "");
				if (ErrorHandler.Compare(ex, ErrorCode.POSTGRES_CONNECTIVITY_ERROR))
					throw ErrorHandler.CreateRepositoryException(RepositoryError.TenantNotAvailable, ex, "");
				throw ErrorHandler.CreateRepositoryException(RepositoryError.EnvironmentProblem, ex, "");
			}
			catch (Agility.Server.Common.ErrorHandling.SystemException ex)
			{
				// A server SystemException is rebuilt by ErrorHandler rather than wrapped under a
				// fixed error code.
				throw ErrorHandler.CreateFromSystemException(ex);
			}
			catch (CommunicationObjectFaultedException ex)
			{
				throw ErrorHandler.CreateRepositoryException(RepositoryError.CommunicationFailure, ex, "");
			}
			return projectInfo;
		}

		/// <summary>
		/// Fetches every project in one call and filters locally. A null categoryId keeps all
		/// projects; otherwise only those whose category Id equals it in an ordinal string compare
		/// are kept. A null collection from the server yields an empty list.
		/// </summary>
		public ICollection<ProjectInfo> GetProjectsByCategory(string categoryId)
		{
			if (_projectBuilderSession == null)
				throw ErrorHandler.CreateRepositoryException(
					RepositoryError.SessionDisconnected,
					null);

			ProjectInfoCollection captureProjects;

			try
			{
				captureProjects = _captureProjectService.GetProjectInformationCollection(
					_projectBuilderSession.SessionId,
					false);
			}
			catch (ProtocolException ex)
			{
				throw ErrorHandler.CreateRepositoryException(RepositoryError.CommunicationFailure, ex, "");
			}
			catch (FaultException ex)
			{
				if (ErrorHandler.Compare(ex, ErrorCode.SDS_NOT_CONNECTED))
					throw ErrorHandler.CreateRepositoryException(RepositoryError.SdsNotConfigured, ex, "");
				if (ErrorHandler.Compare(ex, ErrorCode.SystemMigrationInProgress))
					throw ErrorHandler.CreateRepositoryException(RepositoryError.TenantNotAvailable, ex, "");
				if (ErrorHandler.Compare(ex, ErrorCode.POSTGRES_CONNECTIVITY_ERROR))
					throw ErrorHandler.CreateRepositoryException(RepositoryError.TenantNotAvailable, ex, "");
				throw ErrorHandler.CreateRepositoryException(RepositoryError.EnvironmentProblem, ex, "");
			}
			catch (Agility.Server.Common.ErrorHandling.SystemException ex)
			{
				throw ErrorHandler.CreateFromSystemException(ex);
			}
			catch (CommunicationObjectFaultedException ex)
			{
				throw ErrorHandler.CreateRepositoryException(RepositoryError.CommunicationFailure, ex, "");
			}

			var projectInfos = new List<ProjectInfo>();

			if (captureProjects != null)
			{
				foreach (CaptureProjectInfo captureProject in captureProjects)
				{
					if (categoryId == null || captureProject.Category.Id == categoryId)
					{
						projectInfos.Add(Convert(captureProject));
					}
				}
			}

			return projectInfos;
		}

		/// <summary>
		/// Its fault mapping differs from the other lookups: it recognises ProjectNotFound and
		/// DatabaseNotAvailable, and it does not catch protocol or faulted-channel errors, so those
		/// reach the caller as they are.
		/// </summary>
		public ICollection<decimal> GetProjectVersions(TransConfProjectIdentity identity)
		{
			if (_projectBuilderSession == null)
				throw ErrorHandler.CreateRepositoryException(
					RepositoryError.SessionDisconnected,
					"");

			VersionCollection versions;
			try
			{
				versions = _captureProjectService.GetProjectVersions(
					_projectBuilderSession.SessionId,
					new CaptureProjectIdentity { Id = identity.Id, Version = (double)identity.Version });
			}
			catch (FaultException ex)
			{
				if (ErrorHandler.Compare(ex, ErrorCode.ProjectNotFound))
					throw ErrorHandler.CreateRepositoryException(RepositoryError.ProjectNotFound, ex, "");
				if (ErrorHandler.Compare(ex, ErrorCode.SDS_NOT_CONNECTED))
					throw ErrorHandler.CreateRepositoryException(RepositoryError.SdsNotConfigured, ex, "");
				if (ErrorHandler.Compare(ex, ErrorCode.DatabaseNotAvailable))
					throw ErrorHandler.CreateRepositoryException(RepositoryError.TenantNotAvailable, ex, "");
				throw ErrorHandler.CreateRepositoryException(RepositoryError.EnvironmentProblem, ex, "");
			}
			catch (Agility.Server.Common.ErrorHandling.SystemException ex)
			{
				throw ErrorHandler.CreateFromSystemException(ex);
			}

			// Each double is rounded through SaveConvertToDecimal, so the list holds three-decimal
			// values.
			return versions.Select(SaveConvertToDecimal).ToList();
		}

		/// <summary>
		/// Returns at most one entry: the highest released version with a non-empty online learning
		/// folder id, paired with that id. For versions 0.1, 1, 1.5 and 2 the loop tests 2, skips
		/// 1.5, then tests 1 if 2 had no id; 0.1 is skipped as a draft. GetProjectVersions has
		/// already rejected a null session, and exceptions from the per-version lookups reach the
		/// caller unchanged.
		/// </summary>
		public OnlineLearningFolderIdCollection GetOnlineLearningFolderIds(TransConfProjectIdentity identity)
		{
			TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "GetOnlineLearningFolderIds({0}): Enter", identity.Id);

			var onlineLearningFolderIdCollection = new OnlineLearningFolderIdCollection();

			// Getting the project versions returns a sorted list, we get the greatest version first and
			// then iterate through the remainder in descending order.
			var projectVersions = GetProjectVersions(identity).Reverse().ToList();
			foreach (decimal projectVersion in projectVersions)
			{
				// Not interested in draft projects
				if (IsReleasedVersion(projectVersion))
				{
					var projectIdentity = new CaptureProjectIdentity { Id = identity.Id, Version = (double)projectVersion };
					CaptureProjectInfo projectInfo = _captureProjectService.GetProjectInformation(
						_projectBuilderSession.SessionId,
						projectIdentity);

					var learningFolderId = projectInfo.OnlineLearningFolderId;
					if (!string.IsNullOrEmpty(learningFolderId))
					{
						onlineLearningFolderIdCollection.Add(new System.Tuple<decimal, string>(projectVersion, learningFolderId));
						// Stopping at the first match means older versions are never queried.
						break;
					}
				}
			}

			TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "GetOnlineLearningFolderIds({0}): Exit", identity.Id);
			return onlineLearningFolderIdCollection;
		}

		public long GetMaximumProjectSize()
		{
			return GetMaximumProjectSizeInBytes();
		}
		public int GetMaximumProjectSizeInMegaByte()
		{
			// Asks a client service, fetched for this call, for the limit in megabytes.
			return TotalAgilityServiceFactory.GetClientService(this._endpointConfig).GetMaxCaptureProjectSize(this._projectBuilderSession.SessionId);
		}

		public long GetMaximumProjectSizeInBytes()
		{
			long maximumSizeInBytes;
			// Multiplying by 1024L makes the product long, so 500 MB gives 524,288,000 bytes;
			// checked turns any overflow into an OverflowException.
			maximumSizeInBytes = checked (GetMaximumProjectSizeInMegaByte() * 1024L * 1024L);
			return maximumSizeInBytes;

		}
		#region private methods

		/// <summary>
		/// Convert.ToDecimal keeps at most 15 significant digits of the double. Math.Round to three
		/// places then uses banker's rounding by default: 1.0005 becomes 1.000 and 1.0015 becomes
		/// 1.002.
		/// </summary>
		private decimal SaveConvertToDecimal(double input)
		{
			return Math.Round(System.Convert.ToDecimal(input), 3);
		}

		/// <summary>
		/// Released means a positive whole number: 3 passes, while 3.5 and 0 do not.
		/// </summary>
		private bool IsReleasedVersion(decimal versionToTest)
		{
			return versionToTest > 0.0m && versionToTest == Math.Floor(versionToTest);
		}

		/// <summary>
		/// A Status equal to the published state sets the published flag, and a non-null LockedBy
		/// sets the locked flag. Numeric SDK fields are cast straight to the TransConf enums, so
		/// their values must correspond.
		/// </summary>
		private static ProjectInfo Convert(CaptureProjectInfo projectInfo)
		{
			var projCategory
				 = new CategoryIdentity(projectInfo.Category.Id, projectInfo.Category.Name);
			var transConfProjectInfo
				 = new ProjectInfo
						 (null
						 , projectInfo.Identity.Id
						 , (decimal)projectInfo.Identity.Version
						 , projectInfo.Status == (short)AgilityState.PublishedState
						 , projectInfo.Name
						 , projCategory
						 , projectInfo.LockedBy != null
						 , projectInfo.IsReadOnly
						 , projectInfo.IsLimitedToOnlineLearning
						 , (ProjectType)projectInfo.ProjectType
						 , (ProjectLicenseFeatures)projectInfo.UsedLicenseFeatures
						 , projectInfo.LastModifiedProjectFile
						 , 0L // zero means unknown, will have to be differently calculated on server side
						 , projectInfo.IsCaptureSolutionProject
						 , projectInfo.QuickClassificationBaseDocTypeId
						 , (SourceControlItemStatus)projectInfo.SourceControlStatus
						 , projectInfo.IsSimpleProject
						 );

			// The null check keeps a null collection away from ConvertFromSdk's foreach, which
			// would throw on it.
			if (projectInfo.RequiredLicenses != null)
				transConfProjectInfo.SetRequiredLicenseIdentities(ConvertFromSdk(projectInfo.RequiredLicenses));

			return transConfProjectInfo;
		}

		/// <summary>
		/// Copies only the Id and Name of each SDK license into a new list, keeping the source
		/// order.
		/// </summary>
		private static IList<LicenseIdentity> ConvertFromSdk(LicenseIdentityCollection licenseIdentities)
		{
			var list = new List<LicenseIdentity>();
			foreach (Agility.Sdk.Model.Capture.LicenseIdentity licenseIdentity in licenseIdentities)
			{
				var tcLicenseIdentity
					 = new LicenseIdentity
					 {
						 Id = licenseIdentity.Id,
						 Name = licenseIdentity.Name
					 };

				list.Add(tcLicenseIdentity);
			}
			return list;
		}
		#endregion
	}
}
