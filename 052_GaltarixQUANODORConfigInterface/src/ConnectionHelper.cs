/*
 * Builds WCF net.tcp client proxies for a server's Configuration and Streaming endpoints. The
 * public connect methods get a proxy from a private factory, which fills in a default host and
 * port, takes a binding from the application config or a coded fallback, and addresses the
 * endpoint with a fixed SPN identity. The caller's Windows credentials are set unless single
 * sign-on is used. Connect can also ping with them and turns endpoint, access and fault errors
 * into exceptions with localized messages.
 */
using System;
using System.ServiceModel;
using System.ServiceModel.Description;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.ConfigInterface
{
  public static class ConnectionHelper
  {
    public static QUANODORConfigProxy Connect(string servername, string instanceName, int port, bool singleSignOn, string domain, string username, string password, bool pingWithCredentials)
    {
      QUANODORConfigProxy proxy;
      try
      {
        // Passed by ref so the defaults chosen inside come back; an empty name and port 0 make the
        // not-found message show this machine's name and 22000.
        proxy = CreateConfigProxy(ref servername, ref port);
        // With single sign-on the proxy keeps the current Windows identity; otherwise the given
        // account is set before any call opens the channel.
        if (!singleSignOn && proxy.ClientCredentials != null)
        {
          proxy.ClientCredentials.Windows.ClientCredential.Domain = domain;
          proxy.ClientCredentials.Windows.ClientCredential.UserName = username;
          proxy.ClientCredentials.Windows.ClientCredential.Password = password;
        }

        if (pingWithCredentials)
        {
          try
          {
            proxy.PingWithCredentials();
          }
          catch
          {
            // Abort drops the channel without a closing handshake; the rethrow lets the handlers
            // below translate the error.
            proxy.Abort();
            throw;
          }
        }
      }
      catch (EndpointNotFoundException ex)
      {
        string message = String.Format(ConfigInterface_lng.ServerNotFound, servername, port);
        message += "\n" + ex.Message;
        throw new EndpointNotFoundException(message);
      }
      catch (System.ServiceModel.Security.SecurityAccessDeniedException ex)
      {
        string message = ConfigInterface_lng.AccessDenied;
        message += "\n" + ex.Message;
        throw new System.ServiceModel.Security.SecurityAccessDeniedException(message);
      }
      catch (FaultException ex)
      {
        // Only here is the original kept as inner exception; the two cases above carry just the
        // combined message, and other exceptions such as timeouts pass through unchanged.
        throw new Exception(ex.Message, ex);
      }
      return proxy;
    }

    private static QUANODORConfigProxy CreateConfigProxy(ref string servername, ref int port)
    {
      return CreateConfigProxy(ref servername, ref port, null);
    }

    private static QUANODORConfigProxy CreateConfigProxy(ref string servername, ref int port, System.Net.NetworkCredential credentials)
    {
      try
      {
        if (port == 0)
          port = 22000;
        if (string.IsNullOrEmpty(servername))
          servername = Environment.MachineName;

        string baseUri = String.Format("net.tcp://{0}:{1}/Galtarix/QUANODOR/", servername, port);

        NetTcpBinding binding = CreateTcpBinding();
        Uri uriWithBaseUriWithServiceFilePath = new Uri(baseUri + "Configuration");

        EndpointIdentity identity = EndpointIdentity.CreateSpnIdentity("GaltarixSearchAndMatchingServer");
        EndpointAddress endpoint = new EndpointAddress(uriWithBaseUriWithServiceFilePath, identity);

        QUANODORConfigProxy proxy = new QUANODORConfigProxy(binding, endpoint);
        if (credentials != null && proxy.ClientCredentials != null)
          proxy.ClientCredentials.Windows.ClientCredential = credentials;

        // Done before the proxy opens, because WCF applies operation behaviors when the channel is
        // built.
        AdjustProxySettings(ref proxy);

        return proxy;
      }
      catch (UriFormatException)
      {
        string message = ConfigInterface_lng.UriFormatExceptions;
        throw new Exception(message);
      }
      catch (FaultException ex)
      {
        throw new Exception(ex.Message, ex);
      }
    }

    public static QUANODORStreamingProxy ConnectToStream(string serverName, string instanceName, int port, bool singleSignOn, string domain, string username, string password)
    {
      QUANODORStreamingProxy proxy;
      try
      {
        // No ping and no endpoint translation here, so a bad address or account shows only on the
        // first streaming call.
        proxy = CreateStreamingProxy(ref serverName, ref port);
        if (!singleSignOn && proxy.ClientCredentials != null)
        {
          proxy.ClientCredentials.Windows.ClientCredential.Domain = domain;
          proxy.ClientCredentials.Windows.ClientCredential.UserName = username;
          proxy.ClientCredentials.Windows.ClientCredential.Password = password;
        }
      }
      catch (FaultException ex)
      {
        throw new Exception(ex.Message, ex);
      }
      return proxy;
    }

    private static QUANODORStreamingProxy CreateStreamingProxy(ref string servername, ref int port)
    {
      QUANODORStreamingProxy proxy;
      try
      {
        if (port == 0)
          port = 22000;
        if (string.IsNullOrEmpty(servername))
          servername = "localhost";

        string baseUri = String.Format("net.tcp://{0}:{1}/Galtarix/QUANODOR/", servername, port);

        NetTcpBinding binding = CreateTcpBindingForStreaming();
        Uri uriWithBaseUriWithServiceFilePath = new Uri(baseUri + "Streaming");

        EndpointIdentity identity = EndpointIdentity.CreateSpnIdentity("GaltarixSearchAndMatchingServer");
        EndpointAddress endpoint = new EndpointAddress(uriWithBaseUriWithServiceFilePath, identity);

        // Unlike the config proxy, this one gets no MaxItemsInObjectGraph adjustment.
        proxy = new QUANODORStreamingProxy(binding, endpoint);
      }
      catch (FaultException ex)
      {
        throw new Exception(ex.Message, ex);
      }
      return proxy;
    }
    /// <summary>
    /// returns the standard Binding for the client
    /// </summary>
    public static NetTcpBinding CreateTcpBinding(TcpBindingTimeouts timeouts = null)
    {
      NetTcpBinding binding;
      try
      {
        // A binding with this name in the application config wins; if it is missing the
        // constructor throws and the coded binding is built, and only that fallback uses the
        // timeouts argument.
        binding = new NetTcpBinding("netTcpBindingConfigInterface");
      }
      catch
      {
        binding = new NetTcpBinding(SecurityMode.Transport);
        binding.Security.Transport.ClientCredentialType = TcpClientCredentialType.Windows;
        binding.TransferMode = TransferMode.Buffered;
        binding.ReceiveTimeout = new TimeSpan(24, 0, 0);
        binding.OpenTimeout = new TimeSpan(0, 10, 0);
        binding.SendTimeout = new TimeSpan(24, 0, 0);
        // 2147483647 is Int32.MaxValue.
        binding.MaxReceivedMessageSize = 2147483647;
        // Applied after the defaults so supplied values replace the 24-hour and 10-minute ones;
        // CloseTimeout is set only this way.
        if (timeouts != null)
          SetTimeouts(binding, timeouts.ConfigInterfaceReceiveTimeoutInSecs, timeouts.ConfigInterfaceOpenTimeoutInSecs, timeouts.ConfigInterfaceSendTimeoutInSecs, timeouts.ConfigInterfaceCloseTimeoutInSecs);
      }
      return binding;
    }

    /// <summary>
    /// returns the binding with streaming mode
    /// </summary>
    public static NetTcpBinding CreateTcpBindingForStreaming(TcpBindingTimeouts timeouts = null)
    {
      NetTcpBinding binding;
      try
      {
        binding = new NetTcpBinding("netTcpBindingStreamingInterface");
      }
      catch
      {
        binding = new NetTcpBinding(SecurityMode.Transport);
        binding.Security.Transport.ClientCredentialType = TcpClientCredentialType.Windows;
        binding.ReceiveTimeout = new TimeSpan(24, 0, 0);
        binding.OpenTimeout = new TimeSpan(0, 10, 0);
        binding.SendTimeout = new TimeSpan(24, 0, 0);
        // MaxBufferSize is an int, so it takes Int32.MaxValue while the two long limits take
        // Int64.MaxValue.
        binding.MaxBufferPoolSize = Int64.MaxValue;
        binding.MaxReceivedMessageSize = Int64.MaxValue;
        binding.MaxBufferSize = Int32.MaxValue;
        // Streamed mode lets large files move without being buffered whole, and that is why these
        // limits are raised to the maximum. Mono's net.tcp serves one transfer mode per port, so there
        // the stream goes buffered, on the port's one listener.
        binding.TransferMode = Type.GetType("Mono.Runtime") == null ? TransferMode.Streamed : TransferMode.Buffered;
        if (timeouts != null)
          SetTimeouts(binding, timeouts.StreamingInterfaceReceiveTimeoutInSecs, timeouts.StreamingInterfaceOpenTimeoutInSecs, timeouts.StreamingInterfaceSendTimeoutInSecs, timeouts.StreamingInterfaceCloseTimeoutInSecs);
      }
      return binding;
    }

    /// <summary>
    /// Given timeouts (in seconds) replace the defaults of a binding that does not come from the config file.
    /// </summary>
    private static void SetTimeouts(NetTcpBinding binding, int receiveInSecs, int openInSecs, int sendInSecs, int closeInSecs)
    {
      // Example: 90 gives 00:01:30, and 0 gives a zero timeout.
      binding.ReceiveTimeout = TimeSpan.FromSeconds(receiveInSecs);
      binding.OpenTimeout = TimeSpan.FromSeconds(openInSecs);
      binding.SendTimeout = TimeSpan.FromSeconds(sendInSecs);
      binding.CloseTimeout = TimeSpan.FromSeconds(closeInSecs);
    }

    public static void AdjustProxySettings(ref QUANODORConfigProxy proxy)
    {
			// Operations carrying a DataContractSerializer behavior get the largest object-graph
			// limit; those without one are skipped.
			foreach (OperationDescription od in proxy.Endpoint.Contract.Operations)
        {
          System.ServiceModel.Description.DataContractSerializerOperationBehavior dcsOperationBehavior = od.Behaviors.Find<System.ServiceModel.Description.DataContractSerializerOperationBehavior>();
          if (dcsOperationBehavior != null)
            dcsOperationBehavior.MaxItemsInObjectGraph = Int32.MaxValue;
        }
    }

    /// <summary>
    /// Called after a host opens: under Mono its listeners keep no session list (125's MonoSessionList, compiled in here).
    /// </summary>
    public static void KeepNoSessionList(ServiceHost host)
    {
      Galtarix.Server.Scheduler.Interface.MonoSessionList.KeepNone(host);
    }
  }
}
