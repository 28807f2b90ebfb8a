namespace Galtarix.QUANODOR.Service {
  using System;
  using System.Diagnostics;
  using System.ServiceModel;
  using System.ServiceModel.Description;
  using System.ServiceProcess;
  using ClientInterface;
  using ConfigInterface;
  using Global;
  using Server;
  using Server.Helper;
  using Server.InterfaceImpl;
  using Shared;

  /// <summary>
  /// QuanodorService class. This is a Windows Service which is used to execute
  /// all Galtarix Search and Matching Server functions.
  /// </summary>
  public class QuanodorService : ServiceBase {
    /// <summary>
    /// Host service
    /// </summary>
    private ServiceHost _searchAndMatchingServerHost;

    /// <summary>
    /// Constructor.
    /// </summary>
    public QuanodorService() {
      InitializeComponent();
    }

    /// <summary>
    /// start windows service
    /// </summary>
    /// <param name="args">not used.</param>
    protected override void OnStart(string[] args) {
      // Passing null makes CreateServiceHost read every setting from the config file; only
      // self-hosted and test callers pass their own settings. A failed start is logged and returns
      // false; OnStart then releases the host and throws so the service does not report itself running.
      if (!CreateServiceHost(null)) {
        CloseServiceHost();
        throw new InvalidOperationException("The service host could not be started.");
      }
    }

    /// <summary>
    /// stop windows service
    /// </summary>
    protected override void OnStop() {
      CloseServiceHost();
    }

    /// <summary>
    /// Destructor. Calls CloseServiceHost.
    /// </summary>
    ~QuanodorService() {
      // The finalizer can run after OnStop has already closed the host; CloseServiceHost returns
      // early once the field is null, so the second call does nothing.
      CloseServiceHost();
    }

    /// <summary>
    /// This method performs the initialization of a Galtarix Search and Matching
    /// Server Instance. It creates the service host object and is used by
    /// the Galtarix.QUANODOR.Server service, the selfhosting Galtarix.QUANODOR.Service.exe
    /// and the unittests.
    /// </summary>
    /// <param name="configSettings">used for selfhosted executable: galtarix.quanodor.service.exe and unittests (null for windows service).</param>
    /// <returns>true = OK, false = otherwise.</returns>
    public bool CreateServiceHost(ConfigSettings configSettings) {
      // Set on exactly one of the two paths below, so the method never throws to its caller; every
      // failure turns into false plus an event log entry.
      bool success;

      try {
        if (configSettings == null) {
          // create instance settings from config file if not provided via parameter
          configSettings = Utilities.CreateConfigSettingsFromConfigFile();
        }

        var serverAddressString = string.Format("net.tcp://{0}:{1}/Galtarix/QUANODOR/", Environment.MachineName, configSettings.Port);
        var searchAndMatchingServerImpl = new SearchAndMatchingServerImpl(configSettings);
        // Passing an object rather than a type makes WCF host this single instance for every call;
        // CloseServiceHost later reads it back through SingletonInstance to dispose it.
        _searchAndMatchingServerHost = new ServiceHost(searchAndMatchingServerImpl, new Uri(serverAddressString));

        var timeoutSettings = GetTcpBindingTimeouts(configSettings);
        var tcpBinding = ConfigInterface.ConnectionHelper.CreateTcpBinding(timeoutSettings);
        // Mono opens one net.tcp listener per binding object, so the three endpoints share the port only when they
        // share one binding: the streaming and client endpoints take the configuration endpoint's binding (buffered;
        // streaming clients use a buffered binding too, UseSecureSearch is not applied).
        var tcpBindingStreaming = tcpBinding;
        var tcpBindingForQuery = tcpBinding;

        // Endpoint(s) for Configuration Intereface
        var addressEndpointConfigurationString = new Uri(serverAddressString + "Configuration");
        _searchAndMatchingServerHost.AddServiceEndpoint(typeof(IQuanodorConfiguration), tcpBinding, addressEndpointConfigurationString);

        // Endpoint(s) for Streaming Intereface
        var addressEndpointStreamingString = new Uri(serverAddressString + "Streaming");
        _searchAndMatchingServerHost.AddServiceEndpoint(typeof(IQuanodorStreaming), tcpBindingStreaming, addressEndpointStreamingString);

        // Endpoint(s) for Client Intereface
        var addressEndpointClientString = new Uri(serverAddressString + "Client");
        _searchAndMatchingServerHost.AddServiceEndpoint(typeof(IKSMSQuery), tcpBindingForQuery, addressEndpointClientString);

        // Maximum Number Client Requests
        var throttlingBehavior = ServiceThrottling.CreateServiceThrottlingBehavior(configSettings.ThrottlingBehaviorMaxConcurrentCalls, configSettings.ThrottlingBehaviorMaxConcurrentInstances, configSettings.ThrottlingBehaviorMaxConcurrentSessions);
        // Behaviors must be added before Open; once the host is open its description no longer
        // takes effect.
        _searchAndMatchingServerHost.Description.Behaviors.Add(throttlingBehavior);

        // Open binds the port and is where a port already in use surfaces, so it lies inside the
        // try and ends in the logged failure path.
        _searchAndMatchingServerHost.Open();
        ConfigInterface.ConnectionHelper.KeepNoSessionList(_searchAndMatchingServerHost);
        success = true;
      } catch (Exception error) {
        // Only the outer and the first inner exception message go into the log; deeper inner
        // exceptions and stack traces are dropped.
        var exErrorMsg = string.Format("{0} {1}", GlobalSettings.ProductName, "Host-Initialisation:");
        exErrorMsg += "The Service could not be started. Message: ";
        exErrorMsg += error.Message;
        if (error.InnerException != null) {
          exErrorMsg += "|| Inner Exception: ";
          exErrorMsg += error.InnerException.Message;
        }

        // Log the exception in the EventLog.
        EventLog.WriteEntry("Galtarix Search and Matching Server", exErrorMsg, EventLogEntryType.Error, 120);
        success = false;
      }

      return success;
    }

    /// <summary>
    /// Get TCP binding timeouts.
    /// </summary>
    /// <param name="configSettings">ConfigSettings for current instance.</param>
    /// <returns>TcpBindingTimeouts object.</returns>
    private static TcpBindingTimeouts GetTcpBindingTimeouts(ConfigSettings configSettings) {
      return new TcpBindingTimeouts {
        ClientInterfaceCloseTimeoutInSecs = configSettings.ClientInterfaceTcpBindingCloseTimeoutInSecs,
        ClientInterfaceOpenTimeoutInSecs = configSettings.ClientInterfaceTcpBindingOpenTimeoutInSecs,
        ClientInterfaceReceiveTimeoutInSecs = configSettings.ClientInterfaceTcpBindingReceiveTimeoutInSecs,
        ClientInterfaceSendTimeoutInSecs = configSettings.ClientInterfaceTcpBindingSendTimeoutInSecs,
        ConfigInterfaceCloseTimeoutInSecs = configSettings.ConfigInterfaceTcpBindingCloseTimeoutInSecs,
        ConfigInterfaceOpenTimeoutInSecs = configSettings.ConfigInterfaceTcpBindingOpenTimeoutInSecs,
        ConfigInterfaceReceiveTimeoutInSecs = configSettings.ConfigInterfaceTcpBindingReceiveTimeoutInSecs,
        ConfigInterfaceSendTimeoutInSecs = configSettings.ConfigInterfaceTcpBindingSendTimeoutInSecs,
        StreamingInterfaceCloseTimeoutInSecs = configSettings.StreamingInterfaceTcpBindingCloseTimeoutInSecs,
        StreamingInterfaceOpenTimeoutInSecs = configSettings.StreamingInterfaceTcpBindingOpenTimeoutInSecs,
        StreamingInterfaceReceiveTimeoutInSecs = configSettings.StreamingInterfaceTcpBindingReceiveTimeoutInSecs,
        StreamingInterfaceSendTimeoutInSecs = configSettings.StreamingInterfaceTcpBindingSendTimeoutInSecs
      };
    }

    /// <summary>
    /// Close ServiceHost: This is important in order to allow to start another service immediately.
    /// Otherwise it can raise an exception that the port is in use.
    /// </summary>
    private void CloseServiceHost() {
      // A host that was never created, or was already closed and set to null, makes a second call
      // a no-op.
      if (_searchAndMatchingServerHost == null) {
        return;
      }

      try {
        // The host is closed before the instance is disposed so no call is still dispatched to an
        // object being torn down.
        _searchAndMatchingServerHost.Close();
      } catch (Exception exception) {
        Console.WriteLine(exception.Message);
      } finally {
        // Close throws on a faulted host; Abort then releases its resources, which is what frees
        // the port for an immediate restart.
        if (_searchAndMatchingServerHost != null && _searchAndMatchingServerHost.State == CommunicationState.Faulted) {
          _searchAndMatchingServerHost.Abort();
        }

        try {
          var searchAndMatchingServerImpl = _searchAndMatchingServerHost.SingletonInstance as SearchAndMatchingServerImpl;
          if (searchAndMatchingServerImpl != null) {
            searchAndMatchingServerImpl.Dispose();
          }
        } catch (Exception exception) {
          Console.WriteLine(exception.Message);
        }

        // Cleared even when Close or Dispose threw, so a later call never touches the old host
        // again.
        _searchAndMatchingServerHost = null;
      }
    }

    #region Component Designer generated code
    /// <summary>
    /// Required designer variable.
    /// </summary>
    private System.ComponentModel.IContainer components;

    /// <summary>
    /// Clean up any resources being used.
    /// </summary>
    /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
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
      // 
      // QuanodorService
      // 
      ServiceName = "QuanodorService";
    }
    #endregion
  }
}
