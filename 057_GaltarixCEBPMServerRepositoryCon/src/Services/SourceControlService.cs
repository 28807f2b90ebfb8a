/*
 * Checks projects out of source control, checks them back in, and undoes checkouts through the WCF
 * source control service, using the session held by the instance. Each operation checks the
 * project's status in the given ProjectInfo, then the session. It then builds a SourceControlItem
 * with the project id and a numeric group type and calls the service. On success it returns a new
 * ProjectInfo built from the given one with the resulting status.
 */
using Agility.Server.Common.ErrorHandling;
using Agility.Sdk.Model.Users;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;
using System;
using System.Diagnostics;
using SourceControlItem = Agility.Sdk.Model.SourceControl.SourceControlItem;
using SDKCheckinOptions = Agility.Sdk.Model.SourceControl.CheckinOptions;

using WCFSourceControlService = Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces.ISourceControlService;
using SourceControlItemIdentity = Agility.Sdk.Model.SourceControl.SourceControlItemIdentity;

using Galtarix.CEBPM.Server.Repository.Connector.Diagnostics;

namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
	internal class SourceControlService : ISourceControlService
	{
		private readonly Session _projectBuilderSession;
		private readonly TotalAgilityEndpointConfiguration _endpointConfig;
		/// <summary>
		/// Created once in the constructor and used by all three operations.
		/// </summary>
		private readonly WCFSourceControlService _sourceControlService;

		private static readonly TraceSource TraceSource = Logger.GetTransConfLogger().Source;

		public SourceControlService(Session projectBuilderSession, TotalAgilityEndpointConfiguration endpointConfig)
		{
			_projectBuilderSession = projectBuilderSession;
			_endpointConfig = endpointConfig;
			_sourceControlService = TotalAgilityServiceFactory.GetSourceControlService(_endpointConfig);
		}

		/// <summary>
		/// Only a project that is OnServer can be checked out. Unknown gets its own error, and any
		/// other status is reported as already checked out. The status check runs before the
		/// session check, so a bad status is reported even when there is no session.
		/// </summary>
		public ProjectInfo CheckOutProject(ProjectInfo projectInfo)
		{
			if (projectInfo.SourceControlItemStatus != SourceControlItemStatus.OnServer)
			{
				if (projectInfo.SourceControlItemStatus == SourceControlItemStatus.Unknown)
				{
					throw ErrorHandler.CreateRepositoryException(RepositoryError.SourceControlItemStatusUnknown, null);
				}

				throw ErrorHandler.CreateRepositoryException(RepositoryError.CantCheckoutProjectAlreadyOut, null);
			}

			ProjectIdentity identity = projectInfo.Identity;
			// Traced before the session check, so the attempt is logged even if it then fails.
			TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "Checking out project {0} ({1}/{2})", identity.Name, identity.Id, identity.Version);

			if (_projectBuilderSession == null)
				throw ErrorHandler.CreateRepositoryException(
					RepositoryError.SessionDisconnected,
					null);

			var opProject = new SourceControlItem();
			// Checkout sends Id, Name and Version, while check-in and undo send only the Id.
			opProject.Identity = new SourceControlItemIdentity { Id = identity.Id, Name = identity.Name, Version = (double)identity.Version};
			opProject.Type = ConvertType(projectInfo.ProjectType);

			_sourceControlService.CheckoutItem(_projectBuilderSession.SessionId, opProject, true);

			return new ProjectInfo(projectInfo, sourceControlItemStatus: SourceControlItemStatus.OutFromServer);
		}

		/// <summary>
		/// Maps the TransConf project type to the group code sent as the item Type. Any type not
		/// listed, including undefined enum values, falls back to the extraction group code.
		/// </summary>
		private static short ConvertType(ProjectType projectType)
		{
			switch (projectType)
			{
				case ProjectType.ClassificationFolder:
					return CaptureProjectClassificationGroup;
				case ProjectType.ExtractionFolder:
					return CaptureProjectExtractionGroup;
				case ProjectType.SharedAssets:
					return CaptureProjectSharedGroup;
			}

			return CaptureProjectExtractionGroup;
		}

		/// <summary>
		/// Codes placed in SourceControlItem.Type; ConvertType is where they are read.
		/// </summary>
		private const short CaptureProjectExtractionGroup = 15;
		private const short CaptureProjectClassificationGroup = 16;
		private const short CaptureProjectSharedGroup = 17;

		public ProjectInfo CheckInProject(ProjectInfo projectInfo)
		{
			// Checks in with an empty comment.
			return CheckInProject(projectInfo, string.Empty);
		}

		public ProjectInfo CheckInProject(ProjectInfo projectInfo, string comment)
		{
			// Requires OutFromServer. Any status other than Unknown is reported as
			// CantCheckinProjectFromOtherUser.
			if (projectInfo.SourceControlItemStatus != SourceControlItemStatus.OutFromServer)
			{
				if (projectInfo.SourceControlItemStatus == SourceControlItemStatus.Unknown)
				{
					throw ErrorHandler.CreateRepositoryException(RepositoryError.SourceControlItemStatusUnknown, null);
				}

				throw ErrorHandler.CreateRepositoryException(RepositoryError.CantCheckinProjectFromOtherUser, null);
			}

			ProjectIdentity identity = projectInfo.Identity;
			TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "Checking in project {0} ({1}/{2})", identity.Name, identity.Id, identity.Version);

			if (_projectBuilderSession == null)
				throw ErrorHandler.CreateRepositoryException(
					RepositoryError.SessionDisconnected,
					null);

			var opProject = new SourceControlItem();
			opProject.Identity = new SourceControlItemIdentity() { Id = identity.Id };
			opProject.Type = ConvertType(projectInfo.ProjectType);
			opProject.Comment = comment;

			// Asks the service to check in associated items together with the project.
			var options = new SDKCheckinOptions
				{
					CheckInAssociatedItems = true
				};

			_sourceControlService.CheckinItem(_projectBuilderSession.SessionId, opProject, options);

			return new ProjectInfo(projectInfo, sourceControlItemStatus: SourceControlItemStatus.OnServer);
		}


		public ProjectInfo UndoCheckOutProject(ProjectInfo projectInfo)
		{
			// Uses the same status rules and errors as check-in, so a project that is not checked
			// out also gets CantCheckinProjectFromOtherUser.
			if (projectInfo.SourceControlItemStatus != SourceControlItemStatus.OutFromServer)
			{
				if (projectInfo.SourceControlItemStatus == SourceControlItemStatus.Unknown)
				{
					throw ErrorHandler.CreateRepositoryException(RepositoryError.SourceControlItemStatusUnknown, null);
				}

				throw ErrorHandler.CreateRepositoryException(RepositoryError.CantCheckinProjectFromOtherUser, null);
			}

			ProjectIdentity identity = projectInfo.Identity;
			TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "Undo CheckOut project {0} ({1}/{2})", identity.Name, identity.Id, identity.Version);

			if (_projectBuilderSession == null)
				throw ErrorHandler.CreateRepositoryException(
					RepositoryError.SessionDisconnected,
					null);

			var opProject = new SourceControlItem();
			opProject.Identity = new SourceControlItemIdentity() { Id = identity.Id};
			opProject.Type = ConvertType(projectInfo.ProjectType);

			_sourceControlService.UndoCheckoutItem(_projectBuilderSession.SessionId, opProject, false);

			// Undo returns the project to OnServer, the same status a completed check-in gives.
			return new ProjectInfo(projectInfo, sourceControlItemStatus: SourceControlItemStatus.OnServer);
		}
	}
}
