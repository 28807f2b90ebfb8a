namespace Galtarix.QUANODOR.Service
{
    using System;
    using System.ComponentModel;
    using System.ServiceProcess;
    using System.ServiceModel;
    using Galtarix.QUANODOR.Server;
    using Galtarix.QUANODOR.ConfigInterface;
    using System.ServiceModel.Description;
    using System.Diagnostics;
    using Galtarix.QUANODOR.Shared;

    using ClientConnectionHelper = Galtarix.QUANODOR.ClientInterface.ConnectionHelper;
    using ConfigurationConnectionHelper = Galtarix.QUANODOR.ConfigInterface.ConnectionHelper;

    /// <summary>
    /// Windows service that hosts one WCF ServiceHost with configuration, streaming and client
    /// query endpoints over net.tcp.
    /// </summary>
    public class QUANODORService : ServiceBase
    {
        #region SearchAndMatchingServer

        private ServiceHost SearchAndMatchingServerHost;

        #endregion

        #region Components

        private IContainer components = null;

        #endregion

        #region Constructor

        /// <summary>
        /// Constructor
        /// </summary>
        public QUANODORService()
        {
            InitializeComponent();
        }
        #endregion

        #region IDisposable - Members

        /// <summary>
        /// Dispose
        /// </summary>
        /// <param name="disposing">True if disposing</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #endregion

        #region Service - Initialisation

        /// <summary>
        /// InitializeComponent
        /// </summary>
        private void InitializeComponent()
        {
            this.ServiceName = "QUANODORService";
        }

        #endregion

        #region ServiceBase - Members

        /// <summary>
        /// When implemented in a derived class, executes when a Start command is sent to the service by the Service Control Manager (SCM) or when the operating system starts (for a service that starts automatically). Specifies actions to take when the service starts.
        /// </summary>
        /// <param name="args">arguments</param>
        protected override void OnStart(string[] args)
        {
            // A failed host start is written to the event log; OnStart then throws so the
            // service is not reported as running.
            if (!this.CreateServiceHost(GlobalSettings.CurrentInstanceName))
            {
                throw new InvalidOperationException("The service host could not be opened.");
            }
        }

        /// <summary>
        /// When implemented in a derived class, executes when a Stop command is sent to the service by the Service Control Manager (SCM). Specifies actions to take when a service stops running.
        /// </summary>
        protected override void OnStop()
        {
            this.CloseServiceHost();
        }
        #endregion

        #region WCF

        /// <summary>
        /// CreateServiceHost
        /// </summary>
        /// <param name="InstanceName">The name of the instance.</param>
        /// <returns>Returns true if the service host was opened</returns>
        public bool CreateServiceHost(string InstanceName)
        {
            RegistryKeyReader registryReader = new RegistryKeyReader(InstanceName);
            bool bStart = false;


            try
            {
                // -1 marks "no usable port". Both a failed registry read and a negative value fall
                // back to GlobalSettings.Port, while 0 is kept as read.
                int port = -1;

                try
                {
                    port = registryReader.RegistryKeyPort();
                }
                catch
                {
                    port = -1;
                }

                if (port < 0)
                {
                    port = GlobalSettings.Port;
                }

                string server = Environment.MachineName;
                string baseAddress = string.Format("net.tcp://{0}:{1}/Galtarix/QUANODOR/", server, port);

                SearchAndMatchingServerHost = new ServiceHost(typeof(SearchAndMatchingServerImpl), new Uri[] { new Uri(baseAddress) });

                // Create the binding
                NetTcpBinding bindingConfig = ConfigurationConnectionHelper.CreateTcpBinding();
                // The configuration and streaming endpoints always use these plain bindings; the
                // secure-search setting affects only the client endpoint.
                NetTcpBinding bindingConfig4Streaming = ConfigurationConnectionHelper.CreateTcpBindingForStreaming();

                NetTcpBinding bindingClient = null;

                // Unlike the other registry reads, this one has no local fallback, so an exception
                // here aborts the whole startup through the outer catch.
                bool bSecure = registryReader.RegistryKeySecureSearch();

                if (bSecure)
                {
                    bindingClient = ClientConnectionHelper.CreateSecureTcpBinding();
                }
                else
                {
                    bindingClient = ClientConnectionHelper.CreateTcpBinding();
                }

                // Create the endpoint in which the service contract will be exposed for clients to access

                //  CONFIGURATION
                Uri addressConfiguration = new Uri(baseAddress + "Configuration");
                SearchAndMatchingServerHost.AddServiceEndpoint(typeof(IKSMSConfiguration), bindingConfig, addressConfiguration);

                //  STREAMING
                Uri addressStreaming = new Uri(baseAddress + "Streaming");
                SearchAndMatchingServerHost.AddServiceEndpoint(typeof(IKSMSStreaming), bindingConfig4Streaming, addressStreaming);

                //  CLIENT
                Uri addressClient = new Uri(baseAddress + "Client");
                SearchAndMatchingServerHost.AddServiceEndpoint(typeof(Galtarix.QUANODOR.ClientInterface.IKSMSQuery), bindingClient, addressClient);

                #region WCF-Throttling

                ServiceThrottlingBehavior throttlingBehavior = new ServiceThrottlingBehavior();

                // For each throttling limit, a value below 1 or a failed read falls back to the
                // default.
                int iMaxConcurrentCalls = 128;

                try
                {
                    iMaxConcurrentCalls = registryReader.ThrottlingMaxConcurrentCalls();

                    if (iMaxConcurrentCalls < 1)
                    {
                        iMaxConcurrentCalls = 128;
                    }
                }
                catch
                {
                    iMaxConcurrentCalls = 128;
                }

                throttlingBehavior.MaxConcurrentCalls = iMaxConcurrentCalls;

                // int.MaxValue leaves the number of service instances effectively unbounded unless
                // the registry sets a positive limit.
                int iMaxConcurrentInstances = int.MaxValue;

                try
                {
                    iMaxConcurrentInstances = registryReader.ThrottlingMaxConcurrentInstances();

                    if (iMaxConcurrentInstances < 1)
                    {
                        iMaxConcurrentInstances = int.MaxValue;
                    }

                }
                catch
                {
                    iMaxConcurrentInstances = int.MaxValue;
                }

                throttlingBehavior.MaxConcurrentInstances = iMaxConcurrentInstances;

                int iMaxConcurrentSessions = 128;

                try
                {
                    iMaxConcurrentSessions = registryReader.ThrottlingMaxConcurrentSessions();

                    if (iMaxConcurrentSessions < 1)
                    {
                        iMaxConcurrentSessions = 128;
                    }
                }
                catch
                {
                    iMaxConcurrentSessions = 128;
                }

                throttlingBehavior.MaxConcurrentSessions = iMaxConcurrentSessions;

                // Behaviors in the description are applied when the host opens, so this must stay
                // before Open().
                SearchAndMatchingServerHost.Description.Behaviors.Add(throttlingBehavior);

                #endregion

                // Start the service
                SearchAndMatchingServerHost.Open();

                // Set only after Open() succeeds, so true means every endpoint is listening.
                bStart = true;
            }
            catch (Exception err)
            {
                // Any failure in building or opening the host ends up here and is written to the
                // event log with event id 120; nothing is rethrown.
                string message = string.Format("{0} {1}", GlobalSettings.ProductName, "Host-Initialisation:");
                message += "The Service could not be started. Message: ";
                message += err.Message;

                // Only one level of inner exception is included in the message.
                if (err.InnerException != null)
                {
                    message += "|| Inner Exception: ";
                    message += err.InnerException.Message;
                }

                //  write the error into the event log
                EventLog.WriteEntry(GlobalSettings.LogSource, message, EventLogEntryType.Error, 120);

                bStart = false;
            }

            return bStart;
        }


        /// <summary>
        /// CloseServiceHost
        /// </summary>
        public void CloseServiceHost()
        {
            try
            {
                // Close() on a faulted host throws; the exception is only written to the console
                // so shutdown continues.
                SearchAndMatchingServerHost.Close();
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
            }
            finally
            {
                // A faulted host cannot close gracefully, so Abort() releases it immediately.
                if (SearchAndMatchingServerHost.State == CommunicationState.Faulted)
                {
                    SearchAndMatchingServerHost.Abort();
                }
            }
        }

        #endregion
    }
}
