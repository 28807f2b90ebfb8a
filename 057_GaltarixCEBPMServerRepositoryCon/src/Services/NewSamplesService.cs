/*
 * Counts, resets, deletes and downloads the new samples of an online learning folder through the
 * capture configuration service, using the session held by the instance. Each method except
 * UpdateMaxNewSamples first rejects a null session. It then gets a configuration service for the
 * stored endpoint and passes the session id and folder id through to it. The two download methods
 * get zip bytes from the server, write them to disk, extract them into a folder and delete the
 * zip. GetNewSampleChunk does this one chunk at a time and returns null when the server sends an
 * empty chunk.
 */
using System.IO.Compression;
using Agility.Server.Common.ErrorHandling;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Runtime;
using Agility.Sdk.Model.Users;
using Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces;

using Galtarix.CEBPM.Server.Repository.Connector.Diagnostics;
using Galtarix.TransConf.Repository.Interface;

namespace Galtarix.CEBPM.Server.Repository.Connector.Services
{
	internal class NewSamplesService : INewSamplesService
	{
		/// <summary>
		/// Its SessionId goes with every remote call; when it is null, each method that checks it
		/// throws SessionDisconnected before contacting the server.
		/// </summary>
		private readonly Session _projectBuilderSession;
		private readonly TotalAgilityEndpointConfiguration _endpointConfiguration;
		/// <summary>
		/// Shared by all instances and used for the entry and exit traces under Events.EntryExit.
		/// </summary>
		private static readonly TraceSource TraceSource = Logger.GetTransConfLogger().Source;

		public NewSamplesService(Session projectBuilderSession, TotalAgilityEndpointConfiguration endpointConfiguration)
		{
			_projectBuilderSession = projectBuilderSession;
			_endpointConfiguration = endpointConfiguration;
		}

		public int AvailableNewSamples(string onlineLearningFolderId)
		{
			TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "AvailableNewSamples({0}): Enter", onlineLearningFolderId);

			if (_projectBuilderSession == null)
				throw ErrorHandler.CreateRepositoryException(
					RepositoryError.SessionDisconnected,
					null);

			// Any exception from the remote call is wrapped as AutomatedProceduresRepositoryError,
			// with the original passed to ErrorHandler; the exit trace is then not written.
			ICaptureConfigurationService configurationService = TotalAgilityServiceFactory.GetConfigurationService(_endpointConfiguration);
			var availableNewSamples = 0;
			try
			{
				availableNewSamples = configurationService.AvailableNewSamples(_projectBuilderSession.SessionId, onlineLearningFolderId);
			}
			catch (Exception ex)
			{
				throw ErrorHandler.CreateRepositoryException(RepositoryError.AutomatedProceduresRepositoryError, ex, "");
			}

			TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "AvailableNewSamples({0}): Exit", onlineLearningFolderId);

			return availableNewSamples;
		}

		public int ResetNewSamples(string onlineLearningFolderId)
		{
			TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "ResetNewSamples({0}): Enter", onlineLearningFolderId);

			if (_projectBuilderSession == null)
				throw ErrorHandler.CreateRepositoryException(
					RepositoryError.SessionDisconnected,
					null);

			ICaptureConfigurationService configurationService = TotalAgilityServiceFactory.GetConfigurationService(_endpointConfiguration);
			// Unlike AvailableNewSamples, failures from the remote call reach the caller
			// unwrapped, and the finally block writes the exit trace on success and failure alike.
			try
			{
				return configurationService.ResetNewSamples(_projectBuilderSession.SessionId, onlineLearningFolderId);
			}
			finally
			{
				TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "ResetNewSamples({0}): Exit", onlineLearningFolderId);
			}
		}

		public int DeleteDownloadedNewSamples(string onlineLearningFolderId)
		{
			TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "DeleteDownloadedNewSamples({0}): Enter", onlineLearningFolderId);

			if (_projectBuilderSession == null)
				throw ErrorHandler.CreateRepositoryException(
					RepositoryError.SessionDisconnected,
					null);

			ICaptureConfigurationService configurationService = TotalAgilityServiceFactory.GetConfigurationService(_endpointConfiguration);
			// Same pattern as ResetNewSamples: the server's count is returned as is, exceptions
			// are not wrapped, and exit is traced in finally.
			try
			{
				return configurationService.DeleteDownloadedNewSamples(_projectBuilderSession.SessionId, onlineLearningFolderId);
			}
			finally
			{
				TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "DeleteDownloadedNewSamples({0}): Exit", onlineLearningFolderId);
			}
		}

		public void GetNewSamples(string onlineLearningFolderId, string folder)
		{
			TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "GetNewSamples({0}, {1}): Enter", onlineLearningFolderId, folder);

			if (_projectBuilderSession == null)
				throw ErrorHandler.CreateRepositoryException(
					RepositoryError.SessionDisconnected,
					null);

			ICaptureConfigurationService configurationService = TotalAgilityServiceFactory.GetConfigurationService(_endpointConfiguration);

			// Free up as much memory as possible forcing GC cleanup
			GCSettings.LargeObjectHeapCompactionMode = GCLargeObjectHeapCompactionMode.CompactOnce;
			// CompactOnce makes this blocking full collection also compact the large object heap,
			// after which the setting goes back to its default, leaving room for the large array
			// about to arrive.
			GC.Collect();

			// The whole download arrives as a single array in memory; its contents are zip data,
			// saved below under a fixed name.
			byte[] unzippedFileBytes = configurationService.GetNewSamples(this._projectBuilderSession.SessionId, onlineLearningFolderId);

			// save file to zip
			var zipFilePath = Path.Combine(folder, "newsamples.zip");
			// WriteAllBytes overwrites any newsamples.zip already in folder.
			File.WriteAllBytes(zipFilePath, unzippedFileBytes);
			// Dropping the local reference lets the array be collected while extraction runs.
			unzippedFileBytes = null;

			// extract files from zip
			ZipFile.ExtractToDirectory(zipFilePath, folder);

			// cleanup
			File.Delete(zipFilePath);

			// Reached only when download, extraction and delete all succeed.
			TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "GetNewSamples({0}, {1}): Exit", onlineLearningFolderId, folder);
		}

		/// <summary>
		/// restart, maxSize and maxDocs go to the server unchanged. A null array throws, an empty
		/// array returns null, and any other array is unpacked into a new subfolder of folder,
		/// whose full path is returned.
		/// </summary>
		public string GetNewSampleChunk(string folder, string onlineLearningFolderId, bool restart, int maxSize, int maxDocs)
		{
			TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "GetNewSampleChunk({0}, {1}): Enter", onlineLearningFolderId, folder);

			if (_projectBuilderSession == null)
				throw ErrorHandler.CreateRepositoryException(
					RepositoryError.SessionDisconnected,
					null);

			string resultDir = null;
			byte[] result = TotalAgilityServiceFactory.GetConfigurationService(_endpointConfiguration)
				.GetNewSampleChunk(_projectBuilderSession.SessionId, onlineLearningFolderId, restart, maxSize, maxDocs);
			if (result == null)
			{
				throw ErrorHandler.CreateRepositoryException(RepositoryError.AutomatedProceduresRepositoryError, "No data returned.");
			}

			if (result.Length > 0)
			{
				// GetRandomFileName gives a name like k3j9x2ab.q1w, so with folder C:\work the zip
				// is C:\work\k3j9x2ab.q1w.zip and the files land in C:\work\k3j9x2ab.q1w, giving
				// each chunk its own directory.
				string fname = Path.GetRandomFileName();
				string dir = Path.Combine(folder, fname);
				string zipFile = dir + ".zip";

				File.WriteAllBytes(zipFile, result);
				// Released before extraction so the chunk's bytes need not stay alive alongside
				// the extracted files.
				result = null;

				ZipFile.ExtractToDirectory(zipFile, dir);
				// Only the extracted directory remains once the zip is deleted.
				File.Delete(zipFile);

				resultDir = dir;
			}

			TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "GetNewSampleChunk({0}, {1}): Exit", onlineLearningFolderId, folder);

			return resultDir;
		}

		public void UpdateMaxNewSamples(string onlineLearningFolderId, int maxNewSamples)
		{
			TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "UpdateMaxNewSamples({0}, {1}): Enter", onlineLearningFolderId, maxNewSamples);

			TraceSource.TraceEvent(TraceEventType.Information, (int)Events.EntryExit, "UpdateMaxNewSamples({0}, {1}): Exit", onlineLearningFolderId, maxNewSamples);
		}
	}
}
