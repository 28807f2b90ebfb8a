using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Net;
using System.Net.Security;
using System.ServiceModel;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.ClientInterface
{
  /// <summary>
  /// This class contains methods used for QUANODOR sample code.
  /// It was placed in the Client Interface just to be used in this code package.
  /// These methods are used in sample code but are not specific to our client interfaces.
  /// QUANODOR server side uses proxy naming and behavior similar to other client interfaces.
  /// Feel free to use them, extend them or change them to your needs.
  /// All possible interface connection exception messages are not handled,
  /// as this file is just a sample code not a part of public client interface specifications.
  /// </summary>
  public static class ConnectionHelper
  {
    private const string EventLogSourceName = "Galtarix Search and Matching Server";

    /// <summary>
    /// Calls the other connect method with null NetworkCredentials
    /// </summary>
    /// <param name="serverName">Name of the server</param>
    /// <param name="instanceName">Instance name - obsolete, use an empty string</param>
    /// <param name="port">Port used for communication</param>
    /// <returns>A client proxy that can be used to communicate with QUANODOR</returns>
    public static QUANODORQueryProxy Connect(string serverName, string instanceName, Int32 port)
    {
      return Connect(serverName, instanceName, port, null);
    }

    /// <summary>
    /// Connects the client to the server.
    /// </summary>
    /// <param name="serverName">Name of the server</param>
    /// <param name="instanceName">Instance name - obsolete, use an empty string</param>
    /// <param name="port">Port used for communication</param>
    /// <param name="credentials">Can be used to specify credentials, specifically useful for authentication in a proxy environment.</param>
    /// <returns>A client proxy that can be used to communicate with QUANODOR</returns>
    public static QUANODORQueryProxy Connect(string serverName, string instanceName, Int32 port, NetworkCredential credentials)
    {
      try
      {
        return CreateClientProxy(serverName, port, credentials);
      }
      catch (FaultException fex)
      {
        throw (new Exception(fex.Message, fex));
      }
    }

    /// <summary>
    /// Connects the client to the server. It can use a custom setting for timeouts instead of the value defined in the config file.
    /// </summary>
    /// <param name="serverName">Name of the server</param>
    /// <param name="instanceName">Instance name - obsolete, use an empty string</param>
    /// <param name="port">Port used for communication</param>
    /// <param name="credentials">Can be used to specify credentials, specifically useful for authentication in a proxy environment.</param>
    /// <param name="optionalTcpBindingTimeouts">Optional timeouts for the tcp binding; can be null.</param>
    /// <returns>A client proxy that can be used to communicate with QUANODOR port.</returns>
    public static QUANODORQueryProxy Connect(string serverName, string instanceName, Int32 port, NetworkCredential credentials, TcpBindingTimeouts optionalTcpBindingTimeouts)
    {
      try
      {
        return CreateClientProxy(serverName, port, credentials, optionalTcpBindingTimeouts);
      }
      catch (FaultException fex)
      {
        throw (new Exception(fex.Message, fex));
      }
    }

    /// <summary>
    /// Creates a client proxy without custom timeouts
    /// </summary>
    /// <param name="serverName">Name of the server</param>
    /// <param name="port">port number</param>
    /// <param name="credentials">Can be used to specify credentials, specifically useful for authentication in a proxy environment.</param>
    /// <returns>A client proxy that can be used to communicate with QUANODOR port.</returns>
    private static QUANODORQueryProxy CreateClientProxy(string serverName, Int32 port, NetworkCredential credentials)
    {
      return CreateClientProxy(serverName, port, credentials, null);
    }

    /// <summary>
    /// Connects the client to the server.
    /// </summary>
    /// <param name="serverName">Name of the server</param>
    /// <param name="port">port number</param>
    /// <param name="credentials">Can be used to specify credentials, specifically useful for authentication in a proxy environment.</param>
    /// <param name="optionalTcpBindingTimeouts">Optional timeouts for the tcp binding; can be null.</param>
    /// <returns>A client proxy that can be used to communicate with QUANODOR port.</returns>
    private static QUANODORQueryProxy CreateClientProxy(string serverName, Int32 port, NetworkCredential credentials, TcpBindingTimeouts optionalTcpBindingTimeouts)
    {
      try
      {
       
        string uriAddress = string.Format("net.tcp://{0}:{1}/Galtarix/QUANODOR/",
          serverName,
          port);

        NetTcpBinding binding = CreateSecureTcpBinding(optionalTcpBindingTimeouts);

        var uri = new Uri(uriAddress + "Client");
        EndpointIdentity identity = null;
        identity = EndpointIdentity.CreateSpnIdentity("GaltarixSearchAndMatchingServer");
        EndpointAddress address = new EndpointAddress(uri,identity);

        // Pass as parameters to the constructor the binding and the endpoint address
        var clientService = new QUANODORQueryProxy(binding, address);
        AdjustFactorySettings(ref clientService);
        if (credentials != null && clientService.ClientCredentials != null)
        {
          clientService.ClientCredentials.Windows.ClientCredential = credentials;
        }

        bool knownWindowsException = false;
        try
        {
          clientService.Open();
        }
        catch (ProtocolException)
        {
          //User has likely not signed in with Windows credentials
          knownWindowsException = true;
          clientService.CloseProxy();
        }
        catch (Exception)
        {
          clientService.Abort();
          throw;
        }

        if (knownWindowsException)
        {
          binding = CreateTcpBinding(optionalTcpBindingTimeouts);
          clientService = new QUANODORQueryProxy(binding, address);
          AdjustFactorySettings(ref clientService);
          try
          {
            clientService.Open();
          }
          catch (Exception)
          {
            clientService.Abort();
            throw; //throw again
          }
        }

        // Create the proxy channel
        return clientService;
      }
      catch (UriFormatException)
      {
        throw (new Exception("The format of the server address or server port is wrong. Please verify the server address is valid, and the port number is between 1 and 65535."));
      }
      catch (FaultException fex)
      {
        throw (new Exception(fex.Message, fex));
      }
    }

    /// <summary>
    /// This method first try to create binding with configuration file and if it does not exit then creates a NetTCP binding 
    /// </summary>
    /// <param name="optionalTcpBindingTimeouts">Optional timeouts; can be null (<see cref="TcpBindingTimeouts"/>)</param>
    /// <returns>the NetTcpBinding tcp binding, either set using config file or set using provided timeouts</returns>
    public static NetTcpBinding CreateTcpBinding(TcpBindingTimeouts optionalTcpBindingTimeouts = null)
    {
      try
      {
        var tcpBinding = new NetTcpBinding("netTcpBindingClientInterface")
        {
          Security =
          {
            Mode = SecurityMode.None,
          }
        };

        return tcpBinding;
      }
      catch (System.Exception sex)
      {
        // Mono reports a binding name that the config file lacks with a NullReferenceException
        if ((sex.GetType() == typeof(KeyNotFoundException) && sex.Message.Contains("netTcpBindingClientInterface")) || sex is NullReferenceException)
        {
          //Ignore, this config setting is optional for clients
          //Since tcp binding config section does not exist, the default timeouts defined here will be used
          return CreateNewNetTcpBinding(optionalTcpBindingTimeouts);
        }
        else
        {
          string eMsg = string.Format("An error occurred while reading the 'netTcpBindingClientInterface' section from the config file: {0}"
            , sex.Message);
          EventLog.WriteEntry(EventLogSourceName, eMsg, EventLogEntryType.Error, (int)EventID.ServiceConfigurationProblemDetected);
          throw;
        }
      }
    }

    private static NetTcpBinding CreateNewNetTcpBinding(TcpBindingTimeouts optionalTcpBindingTimeouts)
    {
      int ReceiveTimeoutInSecs = optionalTcpBindingTimeouts?.ClientInterfaceReceiveTimeoutInSecs  
        ?? TcpBindingConfigFileSettings.GetClientInterfaceTcpBindingReceiveTimeoutInSecsOrSetDefault
          (86400);
      int OpenTimeoutInSecs =optionalTcpBindingTimeouts?.ClientInterfaceOpenTimeoutInSecs
        ?? TcpBindingConfigFileSettings.GetClientInterfaceTcpBindingOpenTimeoutInSecsOrSetDefault
          (600);
      int SendTimeoutInSecs = optionalTcpBindingTimeouts?.ClientInterfaceSendTimeoutInSecs
        ?? TcpBindingConfigFileSettings.GetClientInterfaceTcpBindingSendTimeoutInSecsOrSetDefault
          (86400);
      int CloseTimeoutInSecs = optionalTcpBindingTimeouts?.ClientInterfaceCloseTimeoutInSecs
        ?? TcpBindingConfigFileSettings.GetClientInterfaceTcpBindingCloseTimeoutInSecsOrSetDefault
            (60);

      var tcpBinding = new NetTcpBinding(SecurityMode.None)
      {
        ReceiveTimeout = new TimeSpan(0, 0, ReceiveTimeoutInSecs),
        OpenTimeout = new TimeSpan(0, 0, OpenTimeoutInSecs),
        SendTimeout = new TimeSpan(0, 0, SendTimeoutInSecs),
        CloseTimeout = new TimeSpan(0, 0, CloseTimeoutInSecs),
        MaxReceivedMessageSize = 2147483647,
      };

      return tcpBinding;
    }

    /// <summary>
    /// This method first try to create a secure binding with configuration file and if it does not exit then creates a secure NetTCP binding 
    /// </summary>
    public static NetTcpBinding CreateSecureTcpBinding(TcpBindingTimeouts optionalTcpBindingTimeouts = null)
    {
      NetTcpBinding tcpBinding;
      try
      {
        tcpBinding = new NetTcpBinding("netTcpBindingClientInterface");
      }
      catch (System.Exception sex)
      {
        // Mono reports a binding name that the config file lacks with a NullReferenceException
        if ((sex.GetType() == typeof(KeyNotFoundException) && sex.Message.Contains("netTcpBindingClientInterface")) || sex is NullReferenceException)
        {
          //Ignore, this config setting is optional for clients
          tcpBinding = CreateNewNetTcpBinding(optionalTcpBindingTimeouts);

          tcpBinding.Security.Mode = SecurityMode.Transport;

          tcpBinding.Security.Transport.ClientCredentialType = TcpClientCredentialType.Windows;
          tcpBinding.Security.Transport.ProtectionLevel = ProtectionLevel.EncryptAndSign;
        }
        else
        {
          string eMsg = string.Format("An error occurred while reading the 'netTcpBindingClientInterface' section from the config file: {0}"
            , sex.Message);
          EventLog.WriteEntry(EventLogSourceName, eMsg, EventLogEntryType.Error, (int)EventID.ServiceConfigurationProblemDetected);
          throw;
        }
      }

      return tcpBinding;
    }

    /// <summary>
    /// Raises the maximum number of items in the object graph for every operation of the proxy contract
    /// </summary>
    /// <param name="quanodorQueryProxy">Reference to a client proxy object</param>
    public static void AdjustFactorySettings(ref QUANODORQueryProxy quanodorQueryProxy)
    {
      foreach (System.ServiceModel.Description.OperationDescription op in quanodorQueryProxy.Endpoint.Contract.Operations)
      {
        System.ServiceModel.Description.DataContractSerializerOperationBehavior
          dataContractBehavior = op.Behaviors.Find<System.ServiceModel.Description.DataContractSerializerOperationBehavior>();
        if (dataContractBehavior != null)
        {
          dataContractBehavior.MaxItemsInObjectGraph = Int32.MaxValue;
        }
      }
    }
  }
}
