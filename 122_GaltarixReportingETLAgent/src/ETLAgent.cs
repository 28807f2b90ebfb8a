using System;
using System.IO;
using System.Threading;
using System.Reflection;
using System.Xml.Serialization;

using System.Configuration;
using System.ComponentModel;
using System.ServiceProcess;
using System.Configuration.Install;

using System.Timers;

using log4net;
using log4net.Appender;
using log4net.Repository;

using Galtarix.Reporting.ETLAgent.Config;
using Galtarix.Reporting.ETLAgent.DataAccess;
using Galtarix.Reporting.ETLAgent.Logging;
using Galtarix.Reporting.ETLAgent.Services;

namespace Galtarix.Reporting.ETLAgent {
	/// <summary>
	/// Windows service host. It starts the failover, MQ-to-staging and warehouse ETL services and
	/// stops them in reverse order.
	/// </summary>
	public class ETLAgent : ServiceBase {
		#region class member variables
		private IConfiguration _configuration;
		private ILogger _logger = LogRegistry.GetLoggerInstance();

		private WarehouseETLService _whService;
		private MQ2StagingService _mq2StagingService;
		private FailoverService _failoverService;

		private System.Timers.Timer _shutdownTimer = new System.Timers.Timer();
		#endregion

		private System.ComponentModel.IContainer components = null;

		/// <summary>
		/// Constructor
		/// </summary>
		public ETLAgent() {
			InitializeComponent();
		}

		/// <summary>
		/// Runs the normal start path without the service control manager. The args are passed as
		/// null, which OnStart does not read.
		/// </summary>
		public void StartMeUp() {
			OnStart(null);
		}

		/// <summary>
		/// OnStart 
		/// </summary>
		/// <param name="args"></param>
		protected override void OnStart(string[] args) {
			//catch a config exception right away
			ILogger logEx = LogRegistry.GetLoggerInstanceEx();

			//read the config
			_configuration = new XmlFileConfiguration(this.ServiceName);

			// Set here so that event log entries written from now on carry this service's name as
			// their source.
			EventLogLogger.SourceName = this.ServiceName;

			//setup logging
			ConfigureLogger();

			//log startup messages
			Version v = typeof(ETLAgent).Assembly.GetName().Version;
			// Formats all four version parts, for example 2.1.0.15.
			string version = string.Format("{0}.{1}.{2}.{3}", v.Major, v.Minor, v.Build, v.Revision);
			_logger.LogInfo(this.GetType(), "*******************************************");
			_logger.LogInfo(this.GetType(), "Service starting ... ");
			_logger.LogInfo(this.GetType(), "Version {0} ", version.ToString());
			_logger.LogInfo(this.GetType(), "*******************************************");

			//dump the configuration
			DumpConfiguration();

			// start the failover service first
			_failoverService = new FailoverService(_configuration, this.ServiceName);
			// The failover service starts before the others, followed by a 2 second pause before
			// they are created.
			_failoverService.Start();

			// sleep a bit ...
			Thread.Sleep(2000);

			// start the mq2Staging service
			if (_configuration.GetMQ2StagingServiceEnabled()) {
				_mq2StagingService = new MQ2StagingService(_configuration);
				_mq2StagingService.Start();
			} else if (!_configuration.GetUseStagingDb()) {
				// The warning is only raised when the staging database is also unused. If staging
				// is enabled, the MQ receiver being off is accepted silently.
				logEx.LogWarning(this.GetType(), "MQ receiver service is disabled. No data from the message queue will be processed.", 101);
			}

			// start the etl Service
			if (_configuration.GetETLServiceEnabled()) {
				_whService = new WarehouseETLService(_configuration);
				_whService.Start();
			} else {
				logEx.LogWarning(this.GetType(), "ETL service is disabled. No data from the staging database will be processed.", 102);
			}

			// disable the standard service stopped logging
			this.AutoLog = false;

			logEx.LogInfo(this.GetType(), "Service started", 1202);
		}

		/// <summary>
		/// Dump complete configuration info into the log files, 
		/// but this is done only in the debug mode
		/// </summary>
		private void DumpConfiguration() {
			_logger.LogDebug(this.GetType(), "Configuration dump ...");

			// Calls every parameterless getter on IConfiguration through reflection. Any method on
			// the interface that takes parameters would make Invoke throw here.
			MethodInfo[] methods = typeof(IConfiguration).GetMethods();
			foreach (MethodInfo method in methods) {
				object obj = method.Invoke(_configuration, null);
				int i = 0;
				if (obj is Array) {
					foreach (object oi in (Array)obj) {
						_logger.LogDebug(this.GetType(), string.Format("{0}()[{1}] = {2}", method.Name, i++, oi));
					}
				} else {
					// Hides the value of any getter whose name contains "pass". Array items are
					// logged without this masking.
					string strObj = method.Name.ToLower().IndexOf("pass") > -1 ? "**********" : Convert.ToString(obj);
					_logger.LogDebug(this.GetType(), string.Format("{0}() = {1}", method.Name, strObj));
				}
			}
			_logger.LogDebug(this.GetType(), "End configuration dump ...");
		}

		/// <summary>
		/// OnStop 
		/// </summary>
		protected override void OnStop() {
			_logger.LogInfo(this.GetType(), "*******************************************");
			_logger.LogInfo(this.GetType(), "Service stopping ...");
			_logger.LogInfo(this.GetType(), "*******************************************");

			// make sure that the failover service doesn't change the service state anymore
			Galtarix.Reporting.ETLAgent.Services.Semaphore.GetInstance().SetManualServiceStopRequest();
			
			// While Stop calls are still blocking, this timer fires every 10 seconds and asks the
			// service control manager for more time.
			_shutdownTimer.Elapsed += _shutdownTimer_Elapsed;
			_shutdownTimer.Interval = 10*1000;
			_shutdownTimer.Start();
			
			// stop the ETL service
			if (_whService != null) {
				_whService.Stop();
			}
			// stop the mq2Staging service
			if (_mq2StagingService != null) {
				_mq2StagingService.Stop(); 
			}
			// stop the failover service
			if (_failoverService != null) {
				_failoverService.Stop();
			}
			
			// All Stop calls have returned by this point, so further requests for more time are no
			// longer needed.
			_shutdownTimer.Stop();

			ILogger logEx = LogRegistry.GetLoggerInstanceEx();
			logEx.LogInfo(this.GetType(), "Service stopped", 1203);

			_logger.LogInfo(this.GetType(), "*******************************************");
			_logger.LogInfo(this.GetType(), "Service stopped ...");
			_logger.LogInfo(this.GetType(), "*******************************************");
		}

		/// <summary>
		/// Each service still running asks for 30 seconds more, so up to three requests can be made
		/// in one tick.
		/// </summary>
		private void _shutdownTimer_Elapsed(object sender, ElapsedEventArgs e) {
			// check services state. if a service is still running request more time
			if (_whService != null && _whService.IsRunning) {
				_logger.LogInfo(this.GetType(), "Shutdown in progress: Waiting for Warehouse service to stop ....");
				RequestAdditionalTime(30000);
			}

			if (_mq2StagingService != null && _mq2StagingService.IsRunning) {
				_logger.LogInfo(this.GetType(), "Shutdown in progress: Waiting for MQ2Staging service to stop ....");
				RequestAdditionalTime(30000);
			}

			if (_failoverService != null && _failoverService.IsRunning) {
				_logger.LogInfo(this.GetType(), "Shutdown in progress: Waiting for Failover service to stop ....");
				RequestAdditionalTime(30000);
			}
		}

		private void ConfigureLogger() {
			FileInfo configFile = new FileInfo(_configuration.GetLogConfigPath());

			// After log4net is configured from the file, the file path of the appender named
			// "RollingFileAppender" is replaced with the path from the service configuration.
			// ActivateOptions makes the new path take effect.
			log4net.Config.XmlConfigurator.Configure(configFile);

			//update the dynamic config
			ILoggerRepository repo = LogManager.GetRepository();
			foreach (IAppender appender in repo.GetAppenders()) {
				if (appender.Name.CompareTo("RollingFileAppender") == 0 && appender is FileAppender) {
					FileAppender fileAppender = (FileAppender)appender;
					fileAppender.File = _configuration.GetLogFilePath();
					fileAppender.ActivateOptions();
				}
			}
		}

		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing) {
			if (disposing && (components != null)) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent() {
			this.ServiceName = "Galtarix Reporting ETL Agent";
		}

	}
}
