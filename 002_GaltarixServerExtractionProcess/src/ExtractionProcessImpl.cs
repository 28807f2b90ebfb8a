/*
 * Runs extraction work in a worker process behind a WCF service contract and hands each scheduler
 * request to one ExtractionServer instance. InitializeProcess must run first: it activates
 * licenses, configures the server, watches the parent process for exit and may start SMC
 * background licensing. ProcessTask dispatches on the task state and records failures as an error
 * code on the returned task instead of throwing. It may also write an action-item tracking file
 * and directory snapshots. Shutdown goes through QuitProcess, either in order through Program's
 * quit signal or by force when the parent process exits.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.ServiceModel;
using System.Threading;
using Galtarix.Mailroom.Application;
using Galtarix.Mailroom.Common;
using Galtarix.Mailroom.Shared.Action;
using Galtarix.Server.Extraction;
using Galtarix.Server.Scheduler.Interface;
using Microsoft.Win32;

namespace Galtarix.Server.ExtractionProcess
{
	/// <summary>
	/// InstanceContextMode.Single makes WCF route every call to one object, so per-task state such
	/// as _processedInfo can live in fields. ConcurrencyMode.Single keeps service calls from
	/// overlapping on that state.
	/// </summary>
	[ServiceBehavior(IncludeExceptionDetailInFaults = true, ConcurrencyMode = ConcurrencyMode.Single, InstanceContextMode = InstanceContextMode.Single)]
	internal class ExtractionProcessImpl : IExtractionProcess
	{
		private readonly SchedulerLogger _logger;

		private readonly ExtractionServer _server;

		/// <summary>
		/// Set in InitializeProcess. QuitProcess unhooks its Exited event, so InitializeProcess
		/// must have run before any quit.
		/// </summary>
		private Process _parentProcess;

		/// <summary>
		/// Stays 0 until InitializeProcess, so the constructor's log line reports process id 0.
		/// </summary>
		private int _processId;

		/// <summary>
		/// Sums the page counts from ProcessedPages during a ProcessDocument task. It is null while
		/// no pages have been reported, and is reset to null once it has been handed to the task.
		/// </summary>
		private ProcessedInfo _processedInfo;

		private ISmcLicense _smcLicenseHelper;

		/// <summary>
		/// True only when a snapshot path is configured. When false, SaveSnapShot does nothing.
		/// </summary>
		private readonly bool _saveSnapShots;

		private readonly string _snapShotSavePath;

		public ExtractionProcessImpl()
		{
			_logger = SchedulerLogger.GetInstance();
			_server = new ExtractionServer();
			// Subscribed before any task runs so that pages reported by ProcessFolderDocument are
			// counted. QuitProcess removes the handler.
			_server.ProcessedPages += OnProcessedPages;
			_logger.LogExtractionProcess(LogLevel.Debug, _processId, "ExtractionProcess started");
			_snapShotSavePath = Configuration.Instance.RegistryValueSnapShotPath;
			_saveSnapShots = !string.IsNullOrEmpty(_snapShotSavePath);
		}

		public void InitializeProcess(ExtractionProcessInfo processInfo)
		{
			try
			{
				_processId = Process.GetCurrentProcess().Id;
				_logger.LogExtractionProcess(LogLevel.Debug, _processId, "Start InitializeProcess");
				// Licensing and server limits come from the scheduler-supplied info and are
				// applied before any task can run.
				_server.ActivateLicense(processInfo.ImageCode, processInfo.XDocCode, processInfo.ProjectCode, processInfo.RecognizerCode);
				_server.AssignLicenseStringToProject(processInfo.KnowledgeBaseLicString);
				_server.AssignLicenseInfo(processInfo.LicenseInfo);
				_server.SetMaximumRecognitionProcesses(processInfo.NumberOfRecognitionProcesses);
				_server.SupportHighAvailability(processInfo.SupportHighAvailability, processInfo.HAMaxRetrySeconds, processInfo.HAMilliSecondsBetweenTries);
				// GetProcessById throws if the parent is no longer running, so initialization then
				// fails with a fault.
				_parentProcess = Process.GetProcessById(processInfo.ProcessID);
				// Without EnableRaisingEvents the Exited handler would never fire, and the
				// parent's exit would not trigger the forced shutdown.
				_parentProcess.EnableRaisingEvents = true;
				_parentProcess.Exited += SchedulerImplExited;
				Console.WriteLine("InitializeProcess, Id: {0}", processInfo.ProcessID);
				// Null when there is no install folder, the config file lacks the marker, or
				// loading fails; in that case no SMC processing runs.
				_smcLicenseHelper = GetSmcLicenseHelper();
				if (_smcLicenseHelper != null)
				{
					_logger.LogExtractionProcess(LogLevel.Debug, _processId, "Starting background license processing for SMC");
					_smcLicenseHelper.LicenseBackgroundProcessingStart();
				}
				_logger.LogExtractionProcess(LogLevel.Debug, _processId, "End InitializeProcess");
			}
			catch (Exception ex)
			{
				_logger.LogExtractionProcess(LogLevel.Error, _processId, ex.Message);
				// Logs every inner exception message, because only the outer message reaches the
				// caller in the fault.
				Exception innerException = ex.InnerException;
				while (innerException != null)
				{
					_logger.LogExtractionProcess(LogLevel.Error, _processId, string.Format("(next) inner exception:\n{0}", innerException.Message));
					innerException = innerException.InnerException;
				}
				throw new FaultException(ex.Message);
			}
		}

		/// <summary>
		/// Returns the same task object after changing it. Failures during the work set ErrorCode
		/// to TaskError and ErrorMessage instead of throwing. The null checks below run before the
		/// try, so they reach the caller as exceptions and no metrics are recorded.
		/// </summary>
		public SchedulerTask ProcessTask(SchedulerTask schedulerTask, bool emptyActivationCodes)
		{
			if (schedulerTask == null)
			{
				throw new ArgumentNullException("schedulerTask");
			}
			if (schedulerTask.Metrics == null)
			{
				throw new ArgumentNullException("schedulerTask.Metrics");
			}
			schedulerTask.Metrics.SetUsedExtractionProcess(Process.GetCurrentProcess().Id);
			schedulerTask.Metrics.StartExtractionProcess();
			schedulerTask.Metrics.AddDocumentMetrics();
			// The server records its metrics on the task's own metrics object.
			_server.Metrics = schedulerTask.Metrics;
			// Only batch open, foldering and batch close fill this list. It stays null for the
			// other tasks, so no tracking file is written for them.
			List<ActionItem> actionItemList = null;
			string onlineLearningPath = schedulerTask.OnlineLearningPath;
			try
			{
				_logger.LogExtractionProcess(LogLevel.Debug, _processId, "Process Task, Type: " + schedulerTask.TaskState.ToString());
				ModifiedInfo modifiedInfo;
				switch (schedulerTask.TaskState)
				{
				case eTask.AutoUpdateDictionaries:
					Console.WriteLine("ProcessTask: AutoUpdateDictionaries");
					_server.AutoUpdateDictionaries(schedulerTask);
					_logger.LogExtractionProcess(LogLevel.Debug, _processId, string.Format("Calling AutoUpdateDictionaries with {0}, {1}", schedulerTask.ProjectPath, onlineLearningPath));
					break;
				case eTask.AutoUpdateLocalDatabases:
					Console.WriteLine("ProcessTask: AutoUpdateLocalDatabases");
					_server.AutoUpdateLocalDatabases(schedulerTask);
					_logger.LogExtractionProcess(LogLevel.Debug, _processId, string.Format("Calling AutoUpdateLocalDatabases with {0}, {1}", schedulerTask.ProjectPath, onlineLearningPath));
					break;
				case eTask.OpenBatchProcess:
					Console.WriteLine("ProcessTask: OpenBatchProcess");
					_logger.LogExtractionProcess(LogLevel.Debug, _processId, string.Format("Calling OpenBatchProcess with {0}, {1} ... {2}", schedulerTask.ProjectPath, schedulerTask.XFolderPath, onlineLearningPath));
					modifiedInfo = _server.FireBatchOpen(schedulerTask, out actionItemList);
					// Copies the server's change flags onto the task so they travel back with the
					// result.
					InternalInitializeSchedulerTaskFromModifiedInfo(schedulerTask, modifiedInfo);
					break;
				case eTask.DoFoldering:
					Console.WriteLine("ProcessTask: DoFoldering");
					_logger.LogExtractionProcess(LogLevel.Debug, _processId, string.Format("Calling DoFoldering with {0}, {1} ... {2}", schedulerTask.ProjectPath, schedulerTask.XFolderPath, onlineLearningPath));
					modifiedInfo = _server.ProcessFolder(schedulerTask, out actionItemList);
					InternalInitializeSchedulerTaskFromModifiedInfo(schedulerTask, modifiedInfo);
					break;
				case eTask.SeparateDocument:
					Console.WriteLine("ProcessTask: SeparateDocument");
					_logger.LogExtractionProcess(LogLevel.Debug, _processId, string.Format("Calling SeparateDocument with {0}, {1}, {2} ... {3}", schedulerTask.ProjectPath, schedulerTask.XFolderPath, schedulerTask.GlobalDocumentID, onlineLearningPath));
					_server.SeparateDocument(schedulerTask);
					SaveSnapShot("Separate_", Path.GetDirectoryName(schedulerTask.XFolderPath));
					break;
				case eTask.ProcessDocument:
					Console.WriteLine("ProcessTask: ProcessDocument");
					_logger.LogExtractionProcess(LogLevel.Debug, _processId, string.Format("Calling ProcessFolderDocument with {0}, {1}, {2}, {3}, {4}, {5} ... {6}", schedulerTask.ProjectPath, schedulerTask.XFolderPath, schedulerTask.GlobalDocumentID, schedulerTask.Classify, schedulerTask.Extraction, schedulerTask.Validate, onlineLearningPath));
					SaveSnapShot("Before_ProcessDocument_", Path.GetDirectoryName(schedulerTask.XFolderPath));
					_server.ProcessFolderDocument(schedulerTask, emptyActivationCodes);
					// Non-null only if ProcessedPages fired during this task. For example,
					// PageCount 5 with 0 reported pages gives Total 5 and Processed 1; PageCount 2
					// with 4 reported gives Total 4 and Processed 4.
					if (_processedInfo != null)
					{
						_processedInfo.TotalPageCount = Math.Max(schedulerTask.PageCount, _processedInfo.ProcessedPageCount);
						_processedInfo.ProcessedPageCount = Math.Max(1, _processedInfo.ProcessedPageCount);
						schedulerTask.ProcessedInfo = _processedInfo;
						// Reset so the next document counts from zero.
						_processedInfo = null;
					}
					SaveSnapShot("ProcessDocument_", Path.GetDirectoryName(schedulerTask.XFolderPath));
					break;
				case eTask.OnlineLearning:
					Console.WriteLine("ProcessTask: OnlineLearning");
					_logger.LogExtractionProcess(LogLevel.Debug, _processId, string.Format("Calling OnlineLearning with {0}, {1} ... {2}", schedulerTask.ProjectPath, schedulerTask.XFolderPath, onlineLearningPath));
					SaveSnapShot("Before_OnlineLearning_", Path.GetDirectoryName(schedulerTask.XFolderPath));
					_server.OnlineLearning(schedulerTask);
					// Snapshots the online learning folder after the server has updated it.
					SaveSnapShot("Updated_OLLPath_", onlineLearningPath);
					break;
				case eTask.PdfGeneration:
					Console.WriteLine("ProcessTask: PdfGeneration");
					_logger.LogExtractionProcess(LogLevel.Debug, _processId, string.Format("Calling PdfGeneration with {0}, {1}, {2}, {3}", schedulerTask.ProjectPath, schedulerTask.XFolderPath, schedulerTask.GlobalDocumentID, schedulerTask.Data));
					_server.GeneratePdf(schedulerTask);
					SaveSnapShot("PdfGeneration_", Path.GetDirectoryName(schedulerTask.XFolderPath));
					break;
				case eTask.FuzzySearch:
					Console.WriteLine("ProcessTask: FuzzySearch");
					// The log line reads DbData[0], so this case expects at least one input row;
					// an empty list ends up as a task error.
					_logger.LogExtractionProcess(LogLevel.Debug, _processId, string.Format("Calling FuzzySearch with {0}, {1}, {2}, {3}", schedulerTask.ProjectPath, schedulerTask.Data, string.Join(" ", schedulerTask.DbData[0]), schedulerTask.MaxResultRows));
					List<string[]> dbData = _server.FuzzySearch(schedulerTask);
					// The search results replace the input rows on the returned task.
					schedulerTask.DbData = dbData;
					break;
				case eTask.CloseBatchProcess:
					Console.WriteLine("ProcessTask: CloseBatchProcess");
					_logger.LogExtractionProcess(LogLevel.Debug, _processId, string.Format("Calling CloseBatchProcess with {0}, {1} ... {2}", schedulerTask.ProjectPath, schedulerTask.XFolderPath, onlineLearningPath));
					modifiedInfo = _server.FireBatchClose(schedulerTask, out actionItemList);
					InternalInitializeSchedulerTaskFromModifiedInfo(schedulerTask, modifiedInfo);
					break;
				default:
					// Unknown states are not passed on as faults; the catch below turns them into
					// a task error.
					throw new FaultException(string.Format("Unknown TaskState: {0}", schedulerTask.TaskState));
				}
			}
			catch (Exception ex)
			{
				Console.WriteLine("Error in ProcessTask: " + ex.Message);
				_logger.LogExtractionProcess(LogLevel.Error, _processId, ex.Message);
				Exception innerException = ex.InnerException;
				while (innerException != null)
				{
					_logger.LogExtractionProcess(LogLevel.Error, _processId, string.Format("(next) inner exception:\n{0}", innerException.Message));
					innerException = innerException.InnerException;
				}
				schedulerTask.ErrorCode = eReturnCode.TaskError;
				schedulerTask.ErrorMessage = ex.Message;
				// When the message mentions SQL, all connection pools are cleared so that later
				// tasks open new connections.
				if (ex.Message.Contains("SQL"))
				{
					SqlConnection.ClearAllPools();
				}
				// Pauses for three seconds before the failed task is returned.
				Thread.Sleep(3000);
			}
			if (schedulerTask.TrackActionItems)
			{
				try
				{
					// Skipped when there are no action items or no filename. An existing file is
					// deleted and a missing directory is created, so Save always writes a new
					// file.
					if (actionItemList != null && actionItemList.Count > 0 && !string.IsNullOrEmpty(schedulerTask.TrackingFilename))
					{
						FileInfo fileInfo = new FileInfo(schedulerTask.TrackingFilename);
						if (fileInfo.Exists)
						{
							File.Delete(schedulerTask.TrackingFilename);
						}
						else if (fileInfo.DirectoryName != null && !Directory.Exists(fileInfo.DirectoryName))
						{
							Directory.CreateDirectory(fileInfo.DirectoryName);
						}
						ActionItems actionItems = new ActionItems(actionItemList);
						actionItems.Save(schedulerTask.TrackingFilename);
					}
				}
				catch (Exception ex)
				{
					Console.WriteLine("Error in ProcessTask: " + ex.Message);
					// Tracking failures are only logged as warnings; the task's error code stays
					// as it was.
					_logger.LogExtractionProcess(LogLevel.Warning, _processId, ex.Message);
					Exception innerException = ex.InnerException;
					while (innerException != null)
					{
						_logger.LogExtractionProcess(LogLevel.Warning, _processId, string.Format("(next) inner exception:\n{0}", innerException.Message));
						innerException = innerException.InnerException;
					}
				}
			}
			_logger.LogExtractionProcess(LogLevel.Debug, _processId, "Process Task - done");
			Console.WriteLine("ProcessTask: done");
			// Runs on both the success path and the error path.
			schedulerTask.Metrics.EndExtractionProcess();
			return schedulerTask;
		}

		/// <summary>
		/// The public call always takes the orderly shutdown path.
		/// </summary>
		public void QuitProcess()
		{
			QuitProcess(false);
		}

		public void SetNumberOfOCRProcesses(int numOfOcRs)
		{
			try
			{
				_logger.LogExtractionProcess(LogLevel.Debug, _processId, "Set number of OCR: " + numOfOcRs.ToString(CultureInfo.InvariantCulture));
				_server.SetMaximumRecognitionProcesses(numOfOcRs);
			}
			catch (Exception ex)
			{
				_logger.LogExtractionProcess(LogLevel.Error, _processId, ex.Message);
				throw new FaultException(ex.Message);
			}
		}

		/// <summary>
		/// Only the message of the server exception is passed on in the fault.
		/// </summary>
		public void DeinitializeProject()
		{
			try
			{
				_server.DeinitializeProject();
			}
			catch (Exception ex)
			{
				throw new FaultException(ex.Message);
			}
		}

		public void LoadProject(SchedulerTask schedulerTask)
		{
			if (schedulerTask == null)
			{
				throw new ArgumentNullException("schedulerTask");
			}
			try
			{
				_server.LoadProject(schedulerTask);
			}
			catch (Exception ex)
			{
				throw new FaultException(ex.Message);
			}
		}

		/// <summary>
		/// Thread entry point; the parameter is the instance whose server is deinitialized.
		/// </summary>
		private static void ServerDeinitialize(object parameter)
		{
			ExtractionProcessImpl extractionProcessImpl = parameter as ExtractionProcessImpl;
			extractionProcessImpl._server.Deinitialize();
		}

		/// <summary>
		/// Copies each change flag one to one; the document-structure flag comes from a property
		/// with a plural name.
		/// </summary>
		private void InternalInitializeSchedulerTaskFromModifiedInfo(SchedulerTask oSchedulerTask, ModifiedInfo oModifiedInfo)
		{
			oSchedulerTask.BatchStructureModified = oModifiedInfo.BatchStructureModified;
			oSchedulerTask.FolderFieldsModified = oModifiedInfo.FolderFieldsModified;
			oSchedulerTask.DocumentStructureModified = oModifiedInfo.DocumentsStructureModified;
			oSchedulerTask.DocumentFieldsModified = oModifiedInfo.DocumentFieldsModified;
			oSchedulerTask.DocumentsClassChanged = oModifiedInfo.DocumentClassChanged;
		}

		/// <summary>
		/// Raised by the server during processing. Several events within one task add up, for
		/// example 2 then 3 gives 5.
		/// </summary>
		private void OnProcessedPages(int processedPageCount)
		{
			if (_processedInfo == null)
			{
				_processedInfo = new ProcessedInfo();
			}
			_processedInfo.ProcessedPageCount += processedPageCount;
		}

		/// <summary>
		/// Forced path: Deinitialize runs on its own thread, the call waits up to five seconds,
		/// then the process kills itself whether or not Deinitialize has finished. Orderly path:
		/// Deinitialize runs on this thread, then Main is released to close the host.
		/// </summary>
		private void QuitProcess(bool bForceTermination)
		{
			int currentProcessId = Process.GetCurrentProcess().Id;
			// Unhooking stops further page counts and a second, exit-triggered shutdown.
			_server.ProcessedPages -= OnProcessedPages;
			_parentProcess.Exited -= SchedulerImplExited;
			if (_smcLicenseHelper != null)
			{
				_logger.LogExtractionProcess(LogLevel.Debug, _processId, "Stopping background license processing for SMC");
				_smcLicenseHelper.LicenseBackgroundProcessingStop();
			}
			if (bForceTermination)
			{
				Thread thread = new Thread(ServerDeinitialize);
				thread.Name = "ServerDeinitialize";
				thread.Start(this);
				thread.Join(new TimeSpan(0, 0, 5));
				_logger.LogExtractionProcess(LogLevel.Debug, currentProcessId, "Terminating... ");
				Process processById = Process.GetProcessById(currentProcessId);
				processById.Kill();
			}
			else
			{
				_server.Deinitialize();
				_logger.LogExtractionProcess(LogLevel.Debug, currentProcessId, "Terminating... ");
				Program.ServiceQuitSignal.Set();
			}
		}

		private void SchedulerImplExited(object sender, EventArgs e)
		{
			QuitProcess(true);
		}

		/// <summary>
		/// Copies the directory at path into a new folder under the snapshot root, named prefix +
		/// last path segment + "_" + n, where n is the first free number starting at 1. For
		/// example, with Separate_Batch7_1 already present, the copy goes to Separate_Batch7_2.
		/// Copy errors reach ProcessTask's catch and mark the task as failed.
		/// </summary>
		private void SaveSnapShot(string prefix, string path)
		{
			if (!_saveSnapShots)
			{
				return;
			}
			string basePath = Path.Combine(_snapShotSavePath, prefix + Path.GetFileName(path));
			int counter = 0;
			string targetPath;
			do
			{
				counter++;
				targetPath = basePath + "_" + counter.ToString();
			}
			while (Directory.Exists(targetPath));
			Copy(path, targetPath);
		}

		/// <summary>
		/// Recursive copy of all files and subdirectories. File.Copy does not overwrite, which
		/// works because the target folder is new.
		/// </summary>
		private void Copy(string sourceDir, string targetDir)
		{
			if (!Directory.Exists(targetDir))
			{
				Directory.CreateDirectory(targetDir);
			}
			string[] files = Directory.GetFiles(sourceDir);
			foreach (string file in files)
			{
				File.Copy(file, Path.Combine(targetDir, Path.GetFileName(file)));
			}
			string[] directories = Directory.GetDirectories(sourceDir);
			foreach (string directory in directories)
			{
				Copy(directory, Path.Combine(targetDir, Path.GetFileName(directory)));
			}
		}

		/// <summary>
		/// Any exception is logged and gives null, so InitializeProcess continues without SMC
		/// licensing.
		/// </summary>
		private ISmcLicense GetSmcLicenseHelper()
		{
			ISmcLicense result = null;
			try
			{
				string transformationServerInstallFolder = GetTransformationServerInstallFolder();
				if (string.IsNullOrWhiteSpace(transformationServerInstallFolder))
				{
					return null;
				}
				if (!IsConfigFileSmcReady())
				{
					return null;
				}
				Assembly assembly = LoadAssembly(Path.Combine(transformationServerInstallFolder, "Galtarix.Smc.License.Helper.dll"));
				if (assembly != null)
				{
					_logger.LogExtractionProcess(LogLevel.Debug, _processId, "Found Galtarix.Smc.License.Helper.dll");
					result = InstantiateFromType<ISmcLicense>(assembly, "SmcLicenseHelper");
				}
				else
				{
					_logger.LogExtractionProcess(LogLevel.Debug, _processId, "Did not find Galtarix.Smc.License.Helper.dll");
				}
			}
			catch (Exception ex)
			{
				_logger.LogExtractionProcess(LogLevel.Error, _processId, "GetSmcLicenseHelper: " + ex.Message);
			}
			return result;
		}

		/// <summary>
		/// Returns null when the key or the value is missing. An empty value is logged as a warning
		/// and returned; the caller treats blank as absent.
		/// </summary>
		private string GetTransformationServerInstallFolder()
		{
			using (RegistryKey registryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Wow6432Node\\Galtarix\\TransformationServer"))
			{
				if (registryKey == null)
				{
					return null;
				}
				object value = registryKey.GetValue("InstallLocation");
				if (value == null)
				{
					return null;
				}
				string installLocation = value.ToString();
				if (string.IsNullOrEmpty(installLocation))
				{
					_logger.LogExtractionProcess(LogLevel.Warning, _processId, "Registry value: " + "InstallLocation" + " missing from key: " + "SOFTWARE\\Wow6432Node\\Galtarix\\TransformationServer");
				}
				return installLocation;
			}
		}

		/// <summary>
		/// Checks only the raw text of the process's config file for the marker; any read error
		/// counts as not ready.
		/// </summary>
		private bool IsConfigFileSmcReady()
		{
			try
			{
				string path = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ExtractionProcess.exe.config");
				string content = File.ReadAllText(path);
				bool result = content.Contains("IsMultitenantDeployment");
				_logger.LogExtractionProcess(LogLevel.Debug, _processId, "Config file ready for smc licensing: " + result);
				return result;
			}
			catch (Exception ex)
			{
				_logger.LogExtractionProcess(LogLevel.Warning, _processId, "Error reading config file: " + ex.Message);
				return false;
			}
		}

		/// <summary>
		/// Only a missing file gives null; other load errors go on to GetSmcLicenseHelper's catch.
		/// </summary>
		private static Assembly LoadAssembly(string assemblyName)
		{
			try
			{
				return Assembly.LoadFrom(assemblyName);
			}
			catch (FileNotFoundException)
			{
				return null;
			}
		}

		/// <summary>
		/// The full type name is the assembly's simple name + "." + typeName, and the type needs a
		/// public parameterless constructor. Every failure is logged and returns default(T), which
		/// is null for an interface.
		/// </summary>
		private T InstantiateFromType<T>(Assembly assembly, string typeName)
		{
			string fullTypeName = assembly.GetName().Name + "." + typeName;
			Type type;
			try
			{
				type = assembly.GetType(fullTypeName);
			}
			catch (TypeLoadException ex)
			{
				_logger.LogExtractionProcess(LogLevel.Error, _processId, "Type Instantiation error: " + ex.Message);
				return default(T);
			}
			if (type == null)
			{
				_logger.LogExtractionProcess(LogLevel.Error, _processId, "Type Instantiation error: Missing dependent libraries");
				return default(T);
			}
			try
			{
				return (T)Activator.CreateInstance(type);
			}
			catch (TargetInvocationException ex)
			{
				_logger.LogExtractionProcess(LogLevel.Error, _processId, ((ex.InnerException != null) ? ex.InnerException.Message : ex.Message));
				return default(T);
			}
		}
	}
}
