/*
 * Checks the configuration-side connection helpers against in-process WCF hosts that serve the
 * configuration and streaming contracts, each on its own port. The binding test traces four
 * distinct timeouts into the configuration and streaming bindings. Each proxy test connects
 * through ConnectionHelper, calls into TestServer, and then closes the proxy and the host.
 * TestServer returns fixed data: one node with password s3cret, a typed fault from AddNewNode, and
 * an export stream that echoes the first database name and the password.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.ServiceModel;
using System.Text;
using Galtarix.QUANODOR.Global;
using Xunit;

namespace Galtarix.QUANODOR.ConfigInterface.Tests
{
  // The part of the server's contracts that the in-process test server below serves.
  [ServiceContract(Name = "IKSMSConfiguration")]
  public interface ITestConfigurationServer
  {
    [OperationContract] bool PingWithCredentials();
    [OperationContract] Version GetServerConfigurationInterfaceVersion();
    [OperationContract] List<ClusterNode> GetClusterNodes();
    [OperationContract, FaultContract(typeof(ServerExceptions))] Guid AddNewNode(ClusterNode node);
  }

  [ServiceContract(Name = "IKSMSStreaming")]
  public interface ITestStreamingServer
  {
    [OperationContract] Stream ExportDatabases(List<ExportDatabaseOptions> settings, string password);
  }

  public class TestServer : ITestConfigurationServer, ITestStreamingServer
  {
    public bool PingWithCredentials() { return true; }
    /// <summary>
    /// Returning the library's own configuration interface version lets the proxy's version check
    /// pass; the test expects it to be above 1.1.
    /// </summary>
    public Version GetServerConfigurationInterfaceVersion() { return ConfigurationInterfaceVersion.Value; }
    public List<ClusterNode> GetClusterNodes() { return new List<ClusterNode> { new ClusterNode("node1", "", 22001, false, "dom", "admin", "s3cret") }; }

    public Guid AddNewNode(ClusterNode node)
    {
      // The FaultContract on AddNewNode lets this fault reach the client as
      // FaultException<ServerExceptions>, with its detail readable there.
      throw new FaultException<ServerExceptions>(new ServerExceptions(eExceptionType.fatal, eExceptionClass.EndpointNotFoundException), "node unreachable");
    }

    public Stream ExportDatabases(List<ExportDatabaseOptions> settings, string password)
    {
      // Only the first entry is used: for Vendors with password zip, the stream holds the UTF-8
      // text Vendors:zip.
      return new MemoryStream(Encoding.UTF8.GetBytes(settings[0].DatabaseName + ":" + password));
    }
  }

  public class ConnectionTests
  {
    [Fact]
    public void BindingsTakeTheGivenTimeouts()
    {
      // Four distinct values: open 5 and close 6 go to the configuration binding, receive 7 and
      // send 8 to the streaming binding.
      var timeouts = new TcpBindingTimeouts { ConfigInterfaceOpenTimeoutInSecs = 5, ConfigInterfaceCloseTimeoutInSecs = 6, StreamingInterfaceReceiveTimeoutInSecs = 7, StreamingInterfaceSendTimeoutInSecs = 8 };

      NetTcpBinding config = ConnectionHelper.CreateTcpBinding(timeouts);
      NetTcpBinding streaming = ConnectionHelper.CreateTcpBindingForStreaming(timeouts);

      Assert.Equal(new[] { 5.0, 6 }, new[] { config.OpenTimeout.TotalSeconds, config.CloseTimeout.TotalSeconds });
      Assert.Equal(new[] { 7.0, 8 }, new[] { streaming.ReceiveTimeout.TotalSeconds, streaming.SendTimeout.TotalSeconds });
      // Mono, where the tests run, serves one transfer mode per port: there the stream goes buffered
      Assert.Equal(TransferMode.Buffered, streaming.TransferMode);
      // With no timeouts given, the receive timeout defaults to 24 hours.
      Assert.Equal(TimeSpan.FromHours(24), ConnectionHelper.CreateTcpBinding().ReceiveTimeout);
    }

    // Mono does not share one port between net.tcp listeners, so each endpoint gets its own host.
    private static ServiceHost Host(Type contract, NetTcpBinding binding, string endpoint, out int port)
    {
      // The opened host is returned to the caller, which closes it in its finally block.
      using (var reserved = new ReservedPort())
      {
        port = reserved.Port;
        var host = new ServiceHost(typeof(TestServer), new Uri(string.Format("net.tcp://localhost:{0}/Galtarix/QUANODOR/", port)));
        host.AddServiceEndpoint(contract, binding, endpoint);
        host.Open();
        return host;
      }
    }

    [Fact]
    public void ConfigProxyTalksToTheServerOverNetTcp()
    {
      int port;
      ServiceHost host = Host(typeof(ITestConfigurationServer), new NetTcpBinding(SecurityMode.None), "Configuration", out port);
      try
      {
        QUANODORConfigProxy config = ConnectionHelper.Connect("localhost", "", port, true, "", "", "", true);
        Assert.True(config.IsServerConfigurationInterfaceIsGreaterThan(new Version(1, 1)));
        // The server's node password arrives as bytes and decodes back to s3cret.
        Assert.Equal("s3cret", Encrypter.GetStringFromByteArray(config.GetClusterNodes()[0].Password));
        var fault = Assert.Throws<FaultException<ServerExceptions>>(() => config.AddNewNode(new ClusterNode()));
        // The exception class the server set in the fault detail reaches the client unchanged.
        Assert.Equal(eExceptionClass.EndpointNotFoundException, fault.Detail.m_ExceptionClass);
        config.CloseProxy();
      }
      finally
      {
        host.Close();
      }
    }

    [Fact]
    public void StreamingProxyReceivesTheExportStream()
    {
      int port;
      ServiceHost host = Host(typeof(ITestStreamingServer), new NetTcpBinding(SecurityMode.None), "Streaming", out port);
      try
      {
        QUANODORStreamingProxy streaming = ConnectionHelper.ConnectToStream("localhost", "", port, true, "", "", "");
        // The stream is read to its end and disposed before the proxy is closed.
        using (var reader = new StreamReader(streaming.ExportDatabases(new List<ExportDatabaseOptions> { new ExportDatabaseOptions { DatabaseName = "Vendors" } }, "zip")))
          Assert.Equal("Vendors:zip", reader.ReadToEnd());
        streaming.CloseProxy();
      }
      finally
      {
        host.Close();
      }
    }
  }
}
