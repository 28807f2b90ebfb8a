/*
 * Hosts the load balancer either as a Windows service or, with the test switch, as a console
 * application. Main parses switches into GlobalSettings and takes a machine-wide named mutex per
 * instance name, so each instance can run in only one process at a time. It then either calls
 * CreateServiceHost itself or hands the service to the service control manager, whose OnStart
 * makes the same call. CreateServiceHost reads the mode, port and secure-search flag, then opens
 * one ServiceHost that serves a single LoadBalancerImpl behind three net.tcp endpoints.
 * CloseServiceHost closes or aborts that host and disposes the instance. Failures are written to
 * the event log with numeric event ids.
 */
using System;
using System.Diagnostics;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceProcess;
using System.ServiceModel.Description;
using Galtarix.QUANODOR.ClientInterface;
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.LoadBalancer;
using Galtarix.QUANODOR.Shared;
using System.Configuration.Install;
using System.ComponentModel;

namespace Galtarix.QUANODOR.LoadBalancerService {
    [RunInstaller(true)]
    public partial class ProjectInstaller : Installer
    {
        /// <summary>
        /// InitializeComponent, defined in the designer part of this partial class, adds a process
        /// installer that runs under the NetworkService account and a service installer with the
        /// display name and description.
        /// </summary>
        public ProjectInstaller()
        {
            InitializeComponent();
        }
    }




    /// <summary>
    /// The service's lifetime follows one ServiceHost: it is built in CreateServiceHost and torn
    /// down in CloseServiceHost, from OnStart/OnStop or from test mode in Main.
    /// </summary>
    public class LoadBalancerService : ServiceBase 
    {
        /// <summary>
        /// Remains null until CreateServiceHost reaches the ServiceHost constructor. If a later
        /// step fails, it holds a host that was never opened, and OnStart's failure path closes
        /// that host.
        /// </summary>
        private ServiceHost _loadBalancerHost;
        private System.ComponentModel.IContainer components = null;

        public LoadBalancerService()
        {
            InitializeComponent();
        }

        protected override void OnStart(string[] args)
        {
            // A failed start releases the host and throws, so the service does not report itself running.
            if (!CreateServiceHost(GlobalSettings.CurrentInstanceName))
            {
                CloseServiceHost();
                throw new InvalidOperationException("The service host could not be started.");
            }
        }

        protected override void OnStop()
        {
            CloseServiceHost();
        }

        /// <summary>
        /// Returns false instead of throwing. Any exception, including one from Open such as a port
        /// already in use, is logged with event id 120 and swallowed. The port lookup reads
        /// GlobalSettings.CurrentInstanceName, so Main must set it before this call or before the
        /// service starts.
        /// </summary>
        public bool CreateServiceHost(string instanceName)
        {   
            bool retVal;
            try
            {
                // The /restrictedmode switch wins over the registry's mode.
                if (GlobalSettings.ServiceRunningMode != ServiceMode.Restricted)
                    GlobalSettings.ServiceRunningMode = QuanodorRegistryKeyReader.ServiceRunningMode();
                GlobalSettings.QuanodorGroupName = ConfigFile.GetQuanodorAdministratorsGroupNameIfExistsOrSetDefault("QUANODORAdministrators");
                var port = ReadLoadBalancerPortRegistry();
                var machineName = Environment.MachineName;
                string currentServerAddress = string.Format("net.tcp://{0}:{1}/Galtarix/QUANODOR/", machineName, port);
                GlobalSettings.ServerAddress = currentServerAddress;

                //attach the current service to the current class that implements the interfaces
                // (one instance for all endpoints: from the type, Mono makes one per endpoint)
                _loadBalancerHost = new ServiceHost(new LoadBalancerImpl(), new Uri(currentServerAddress));

                NetTcpBinding configurationBinding = Galtarix.QUANODOR.ConfigInterface.ConnectionHelper.CreateTcpBinding();
                NetTcpBinding streamingBinding = Galtarix.QUANODOR.ConfigInterface.ConnectionHelper.CreateTcpBindingForStreaming();
                // If the registry read fails, this is false and the query endpoint gets the plain
                // binding.
                var secureSearch = GetLoadBalancerUseSecureSearch();
                // The query binding comes from the client interface's ConnectionHelper, while the
                // other two come from the configuration interface's helper.
                NetTcpBinding queryBinding = secureSearch ? Galtarix.QUANODOR.ClientInterface.ConnectionHelper.CreateSecureTcpBinding() : Galtarix.QUANODOR.ClientInterface.ConnectionHelper.CreateTcpBinding();

                // Mono's net.tcp listener takes a port once per binding and serves one transfer mode, so there
                // the three endpoints share one binding (the streaming binding is buffered under Mono).
                if (Type.GetType("Mono.Runtime") != null)
                    streamingBinding = queryBinding = configurationBinding;

                var configurationUri = new Uri(currentServerAddress + "Configuration");
                _loadBalancerHost.AddServiceEndpoint(typeof (IKSMSConfiguration), configurationBinding, configurationUri);

                var streamingUri = new Uri(currentServerAddress + "Streaming");
                _loadBalancerHost.AddServiceEndpoint(typeof(IKSMSStreaming), streamingBinding, streamingUri);

                var clientUri = new Uri(currentServerAddress + "Client");
                _loadBalancerHost.AddServiceEndpoint(typeof(IKSMSQuery), queryBinding, clientUri);

                // Behaviors must be added before Open, because the host applies its description
                // when it opens.
                _loadBalancerHost.Description.Behaviors.Add(ServiceThrottling.CreateServiceThrottlingBehavior(GlobalSettings.DefaultLoadBalancerInstanceName, 2048));
                _loadBalancerHost.Open();
                Galtarix.QUANODOR.ConfigInterface.ConnectionHelper.KeepNoSessionList(_loadBalancerHost);
                retVal = true;
            }
            catch (Exception exp)
            {
                // The resulting text looks like "<ProductName> Host-Initialisation:The Service
                // could not be started. Message: <msg>|| Inner Exception: <inner msg>". Only the
                // first inner exception is included.
                var strError = string.Format("{0} {1}", GlobalSettings.ProductName, "Host-Initialisation:");
                strError += "The Service could not be started. Message: ";
                strError += exp.Message;
                if (exp.InnerException != null)
                {
                    strError += "|| Inner Exception: ";
                    strError += exp.InnerException.Message;
                } 
                System.Diagnostics.EventLog.WriteEntry(GlobalSettings.LogSource, strError, System.Diagnostics.EventLogEntryType.Error, 120);
                retVal = false;
            }
            return retVal;
        }

        /// <summary>
        /// Returns at once when no host was built, so OnStop and a failed OnStart can both call it.
        /// An exception from Close is only printed to the console. The finally block then aborts a
        /// faulted host and disposes the LoadBalancerImpl in every case.
        /// </summary>
        public void CloseServiceHost()
        {
            if (_loadBalancerHost == null)
                return;

            try
            {
                _loadBalancerHost.Close();
            }
            catch (Exception exp)
            {
                Console.WriteLine(exp.Message);
            }
            finally
            {
                // A Close that threw can leave the host faulted. Abort tears it down without
                // waiting for open channels.
                if (_loadBalancerHost.State == CommunicationState.Faulted)
                {
                    _loadBalancerHost.Abort();
                }
                // The host disposes no instance that it was given.
                ((IDisposable)_loadBalancerHost.SingletonInstance).Dispose();
            }
        }

        /// <summary>
        /// An exception from the registry read is logged as warning 178 and turned into -1. Any
        /// negative port, whether read or from that fallback, is replaced by
        /// GlobalSettings.LoadBalancerPort, which the /p switch may have set. Example: the registry
        /// read throws, giving -1, so the default or /p port is used.
        /// </summary>
        private int ReadLoadBalancerPortRegistry()
        {
            int port;
            try
            {
                // Get the LB port of the current instance from the central registry key
                port = QuanodorRegistryKeyReader.Port(GlobalSettings.CurrentInstanceName);
            }
            catch (Exception exp)
            {
                var logmessage = string.Format(LoadBalancerService_lng.FailToAccessOrReadRegistryKey, exp.Message);
                EventLog.WriteEntry(GlobalSettings.LogSource, logmessage, EventLogEntryType.Warning, 178); //[Warn] Can't read registry to get port, use default port
                port = -1;
            }

            if (port < 0)
                // Use default port if no port could be found in registry
                port = GlobalSettings.LoadBalancerPort;

            return port;
        }

        /// <summary>
        /// An exception from the registry read is logged as warning 179 and the result stays false.
        /// </summary>
        private bool GetLoadBalancerUseSecureSearch()
        {
            var useSecureSearch = false;
            try
            {
                // Use secure search
                useSecureSearch = QuanodorRegistryKeyReader.SecureSearch();
            }
            catch (Exception exp)
            {
                var logmessage = string.Format(LoadBalancerService_lng.FailToAccessOrReadRegistryKey, exp.Message);
                EventLog.WriteEntry(GlobalSettings.LogSource, logmessage, EventLogEntryType.Warning, 179); //[Warn] Can't read registry to know if creating a secure search endpoint: not create it
            }

            return useSecureSearch;
        }


        /// <summary>
        /// Releases the container created in InitializeComponent before the base ServiceBase
        /// cleanup.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Creates the container that Dispose releases and sets the in-process ServiceName.
        /// </summary>
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            ServiceName = "Service1";
        }

    }




    static class Program
    {
        /// <summary>
        /// Kept in a static field so the mutex stays referenced, and therefore held, until Main
        /// closes it at the end.
        /// </summary>
        private static System.Threading.Mutex _serviceAppMutex;
        
        private static void Main(string[] args)
        {
            WindowsRole.SetAppDomainPrincipalPolicy();

            bool testMode = false;
            var instanceName = GlobalSettings.DefaultLoadBalancerInstanceName;
            // Switches are matched case-insensitively and in order. A switch that takes a value
            // consumes the next argument through i++. Such a switch in last position has no value
            // and is ignored. Example: "/i LB2 /t" sets instanceName to LB2 and turns on test
            // mode.
            for (int i = 0; i < args.Length; i++)
            {
                switch (args[i].ToLower())
                {
                    case "/?":
                        PrintParamHelp();
                        return;
                    case "/t":
                    case "/testmode":
                        testMode = true;
                        break;

                    case "/b":
                    case "/basefolder":
                        if (i < args.Length - 1)
                        {
                            GlobalSettings.LoadBalancerFolder = args[i + 1];
                            i++;
                        }
                        break;

                    case "/i":
                    case "/instance":
                        if (i < args.Length - 1)
                        {
                            instanceName = args[i + 1];
                            i++;
                        }
                        break;

                    case "/p":
                        if (i < args.Length - 1)
                        {
                            // Int32.Parse throws FormatException on a non-numeric value. This
                            // happens before the try block, so it ends Main.
                            GlobalSettings.LoadBalancerPort = Int32.Parse(args[i + 1]);
                            i++;
                        }
                        break;

                    case "/d":
                        {
                            if (i < args.Length - 1)
                            {
                                string level = args[i + 1].ToUpper();
                                LogLevel logLevel = default(LogLevel);
                                // An unknown level leaves GlobalSettings.LogLevel unchanged, but
                                // the value is still consumed.
                                if (LogLevelConversion.TryToParse(level, out logLevel))
                                {
                                    GlobalSettings.LogLevel = logLevel;
                                }
                                i++;
                            }
                        }
                        break;

                    case "/restrictedmode":
                        // Set before any host is created, so CreateServiceHost keeps Restricted
                        // instead of reading the mode from the registry.
                        GlobalSettings.ServiceRunningMode = ServiceMode.Restricted;
                        break;

                    // Any unrecognised argument, including a stray value, prints the help and
                    // exits without starting anything.
                    default:
                        Console.WriteLine("Incorrect parameter used: " + args[i]);
                        PrintParamHelp();
                        return;
                }
            }

            bool createdNew;
            // The Global\ prefix makes the mutex visible across sessions, so a console test run
            // and the service with the same instance name exclude each other. Different instance
            // names, for example LB1 and LB2, get different mutexes and can run side by side.
            var mutexName = string.Format("Global\\Galtarix.QUANODOR.ApplicationMutex.{0}", instanceName);
            _serviceAppMutex = new System.Threading.Mutex(true, mutexName, out createdNew);
            if (!createdNew)
            {
                Console.WriteLine("Galtarix.QUANODOR.Loadbalancer-Service is already running. The application cannot be started twice.");
                // In test mode a second start ends quietly. In service mode it throws out of Main.
                if (testMode) 
                    return;
                else
                    throw new Exception("Galtarix.QUANODOR.Loadbalancer-Service is already running. The application cannot be started twice.");
            }

            try
            {
                // Must be set before either branch below, because the port lookup in
                // CreateServiceHost reads it.
                GlobalSettings.CurrentInstanceName = instanceName;

                if (testMode)
                {
                    // Run in app mode  
                    LoadBalancerService lbService = new LoadBalancerService();

                    Console.WriteLine("Service starts");
                    if (lbService.CreateServiceHost(instanceName))
                    {
                        Console.WriteLine("Load Balancer service is running. Press a key to stop service");
                        // Blocks until console input arrives, then stops the host. The second Read
                        // below keeps the window open until another key.
                        Console.Read();
                        Console.WriteLine("Service stops");
                        lbService.CloseServiceHost();
                        Console.WriteLine("Service is stopped... Press a key to quit...");
                    }
                    else
                    {
                        Console.WriteLine("Load Balancer service is not started! check EventLog for further information");
                    }
                    Console.Read();
                }
                else
                {
                    // Run in service mode 
                    ServiceBase[] ServicesToRun;
                    ServicesToRun = new ServiceBase[] 
                    { 
                		new LoadBalancerService()                                         
                    };
                    // Blocks until the service control manager stops the service, after which Main
                    // continues and closes the mutex.
                    ServiceBase.Run(ServicesToRun);
                }
            }
            catch(Exception exp)
            {
                // Exceptions from either mode are printed, and the process waits for input before
                // it ends.
                Console.WriteLine(exp.Message);
                Console.Read();
            }

            // Closing the handle lets the next start of this instance create the mutex anew.
            if (_serviceAppMutex != null) 
                _serviceAppMutex.Close();
        }


        /// <summary>
        /// Print help for all supported parameters to the console
        /// </summary>
        static void PrintParamHelp()
        {
            Console.WriteLine("Parameter help for Galtarix Search and Matching Load Balancer");
            Console.WriteLine("Galtarix.QUANODOR.LoadBalancerService.exe [/?] [/t] [/b <path] [/nb] [/p]");
            Console.WriteLine("");
            Console.WriteLine("/?");
            Console.WriteLine("    Shows this help.");
            Console.WriteLine("/t or /testmode");
            Console.WriteLine("    Runs the program in application mode instead of service mode.");
            Console.WriteLine("/b or /basefolder");
            Console.WriteLine("    Specifies the database root directory for this instance.");
            Console.WriteLine("    If omitted the default path will be used.");
            Console.WriteLine("/d");
            Console.WriteLine("    Debug level: DEBUG,WARN,ERROR,INFO");
            Console.WriteLine("/restrictedmode");
            Console.WriteLine("    Service will run in restricted mode: No database version management, no synchronisation, no master, possiblity to add a node in 2 LBs");
        }
    }
}
