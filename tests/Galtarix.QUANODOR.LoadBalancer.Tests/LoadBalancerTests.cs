/*
 * Runs the load balancer service in-process against two fake cluster nodes. The tests check
 * routing with failover, nodes that survive a restart, the restricted-mode switch, and group-based
 * access to configuration. Each Node is a singleton WCF service that serves the configuration and
 * query contracts on one port; its Search answers with the node's name, so a test can tell which
 * node took a query. StartLoadBalancer writes the port and language to the instance's registry
 * key, sets the global settings, and creates the service host, and every test closes that host in
 * a finally block. GlobalSettings is static state shared across tests, so each test sets the group
 * name or running mode it needs before connecting.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.ServiceModel;
using Galtarix.QUANODOR.ClientInterface;
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.Shared;
using Microsoft.Win32;
using Xunit;

namespace Galtarix.QUANODOR.LoadBalancer.Tests
{
  // The part of the server's contracts that a cluster node below serves to the load balancer.
  [ServiceContract(Name = "IKSMSConfiguration")]
  public interface INodeConfiguration
  {
    [OperationContract] bool PingWithCredentials();
    [OperationContract] eInstanceType GetSearchServerType();
    [OperationContract] Guid AddNewNode(ClusterNode node);
    [OperationContract] void ShareClusterNodes(List<ClusterNode> nodes);
  }

  [ServiceContract(Name = "IKSMSQuery")]
  public interface INodeQuery
  {
    [OperationContract] bool Ping();
    [OperationContract] SearchResult Search(string DatabaseName, Galtarix.QUANODOR.SearchQuery Query);
  }

  /// <summary>
  /// A ServiceHost built from an existing object, as Start does with a Node, requires single
  /// instance mode.
  /// </summary>
  [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single)]
  public class Node : INodeConfiguration, INodeQuery
  {
    private readonly string _name;
    private readonly eInstanceType _type;
    public Node(string name, eInstanceType type) { _name = name; _type = type; }

    public bool PingWithCredentials() { return true; }
    public eInstanceType GetSearchServerType() { return _type; }
    /// <summary>
    /// Returns the identifier of the node passed in.
    /// </summary>
    public Guid AddNewNode(ClusterNode node) { return node.NodeIdentifier; }
    public void ShareClusterNodes(List<ClusterNode> nodes) { }
    public bool Ping() { return true; }
    /// <summary>
    /// ProcessedBy carries the node's name, which the test maps back to that node's host.
    /// </summary>
    public SearchResult Search(string DatabaseName, Galtarix.QUANODOR.SearchQuery Query) { return new SearchResult { ProcessedBy = _name }; }

    // Both endpoints on one binding: Mono takes a net.tcp port once per binding.
    public static ServiceHost Start(string name, eInstanceType type, out int port)
    {
      using (var reserved = new ReservedPort())
      {
        port = reserved.Port;
        var host = new ServiceHost(new Node(name, type), new Uri(string.Format("net.tcp://localhost:{0}/Galtarix/QUANODOR/", port)));
        var binding = new NetTcpBinding(SecurityMode.None);
        host.AddServiceEndpoint(typeof(INodeConfiguration), binding, "Configuration");
        host.AddServiceEndpoint(typeof(INodeQuery), binding, "Client");
        host.Open();
        return host;
      }
    }
  }

  public class LoadBalancerTests
  {
    /// <summary>
    /// The folder is static, so a load balancer restarted within the same test reads what the first
    /// one saved there.
    /// </summary>
    private static readonly string Folder = Path.Combine(Path.GetTempPath(), "galtarix-lb-" + Guid.NewGuid());

    // Starts the service's host as its OnStart does, on a free port written to the instance's registry key.
    private static LoadBalancerService.LoadBalancerService StartLoadBalancer(out int port)
    {
      using (var reserved = new ReservedPort())
      {
        port = reserved.Port;
        // The port is stored as a string under the default load balancer instance's key.
        using (RegistryKey key = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\Galtarix\SearchMatchingServer\5.5\" + GlobalSettings.DefaultLoadBalancerInstanceName))
        {
          key.SetValue("CommunicationPort", port.ToString());
          key.SetValue("ServerLanguage", "en-US");
        }
        WindowsRole.SetAppDomainPrincipalPolicy();
        GlobalSettings.CurrentInstanceName = GlobalSettings.DefaultLoadBalancerInstanceName;
        GlobalSettings.LoadBalancerFolder = Folder;
        var service = new LoadBalancerService.LoadBalancerService();
        // The service host must be created successfully before the caller connects.
        Assert.True(service.CreateServiceHost(GlobalSettings.CurrentInstanceName));
        return service;
      }
    }

    private static string UsersGroup()
    {
      // Runs id -gn, which prints the current user's primary group, and trims the trailing
      // newline.
      return Process.Start(new ProcessStartInfo("id", "-gn") { RedirectStandardOutput = true, UseShellExecute = false }).StandardOutput.ReadToEnd().Trim();
    }

    private static string Search(int port)
    {
      QUANODORQueryProxy query = Galtarix.QUANODOR.ClientInterface.ConnectionHelper.Connect(Environment.MachineName, "", port);
      return query.Search("Vendors", new Galtarix.QUANODOR.SearchQuery()).ProcessedBy;
    }

    [Fact]
    public void QueryGoesToOneNodeAndFailsOverWhenItStops()
    {
      int portA, portB, port;
      // A is the master and B is a slave; the dictionary keys are the names each node reports in
      // ProcessedBy.
      var nodes = new Dictionary<string, ServiceHost> { { "A", Node.Start("A", eInstanceType.MasterNode, out portA) }, { "B", Node.Start("B", eInstanceType.SlaveNode, out portB) } };
      var service = StartLoadBalancer(out port);
      try
      {
        // the administrators' group is this user's own group
        GlobalSettings.QuanodorGroupName = UsersGroup();
        QUANODORConfigProxy config = Galtarix.QUANODOR.ConfigInterface.ConnectionHelper.Connect(Environment.MachineName, "", port, true, "", "", "", true);
        // Both nodes are added as localhost, each with its own port.
        config.AddNewNode(new ClusterNode("localhost", "", portA, true, "", "", ""));
        config.AddNewNode(new ClusterNode("localhost", "", portB, true, "", "", ""));
        Assert.Equal(2, config.GetClusterNodes().Count);

        string first = Search(port);
        // Closing the node that answered forces the next query over to the other node.
        nodes[first].Close();
        string second = Search(port);

        Assert.Contains(first, nodes.Keys);
        Assert.Contains(second, nodes.Keys);
        Assert.NotEqual(first, second);

        // a load balancer started again serves the nodes that the first one saved
        service.CloseServiceHost();
        // Only the second node is still running, so the reloaded load balancer must route to it.
        service = StartLoadBalancer(out port);
        Assert.Equal(second, Search(port));
      }
      finally
      {
        service.CloseServiceHost();
        // Close, not Abort: Mono's Abort stops the listener while it is still open, and its pending accept, begun again
        // on the stopped listener, throws on a pool thread, which ends the test host
        foreach (ServiceHost node in nodes.Values)
          node.Close();
      }
    }

    [Fact]
    public void TheRestrictedModeSwitchOutlivesTheStart()
    {
      int port;
      // as Main sets it for /restrictedmode, with no mode in the registry
      GlobalSettings.ServiceRunningMode = ServiceMode.Restricted;
      var service = StartLoadBalancer(out port);
      try
      {
        Assert.Equal(ServiceMode.Restricted, GlobalSettings.ServiceRunningMode);
      }
      finally
      {
        service.CloseServiceHost();
        // Restores normal mode so later tests in the same process do not start restricted.
        GlobalSettings.ServiceRunningMode = ServiceMode.Normal;
      }
    }

    [Fact]
    public void ConfigurationIsRefusedOutsideTheAdministratorsGroup()
    {
      int port;
      var service = StartLoadBalancer(out port);
      try
      {
        // A random group name that the user cannot belong to, so the configuration connection must
        // fail.
        GlobalSettings.QuanodorGroupName = "no-such-group-" + Guid.NewGuid().ToString("N");
        Assert.ThrowsAny<Exception>(() => Galtarix.QUANODOR.ConfigInterface.ConnectionHelper.Connect(Environment.MachineName, "", port, true, "", "", "", true));

        GlobalSettings.QuanodorGroupName = UsersGroup();
        // With the user's own group set as the administrators' group, the connection succeeds and
        // the ping returns true.
        Assert.True(Galtarix.QUANODOR.ConfigInterface.ConnectionHelper.Connect(Environment.MachineName, "", port, true, "", "", "", true).PingWithCredentials());
      }
      finally
      {
        service.CloseServiceHost();
      }
    }
  }
}
