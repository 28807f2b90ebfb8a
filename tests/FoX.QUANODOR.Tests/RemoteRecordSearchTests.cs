/*
 * Hosts in-process WCF search servers on net.tcp and runs an mRemoteRecordSearch client against
 * them to check host choice by ping time, failover when a host closes, where record lines come
 * from, and how connection failures and server faults are reported. Each test starts its servers
 * through Server.Start, which picks a port and opens the host before the client adds it. Test
 * servers record which record lines the client fetched separately. FaultingServer replaces two
 * operations so that chosen calls come back as faults.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Threading;
using Galtarix.QUANODOR.ClientInterface;
using Galtarix.QUANODOR.Global;
using Xunit;

namespace FoX.QUANODOR.Tests
{
  // The part of the query contract that a search server below serves to the client.
  [ServiceContract(Name = "IKSMSQuery")]
  public interface IServerQuery
  {
    [OperationContract] Version GetServerClientInterfaceVersion();
    [OperationContract] bool Ping();
    [OperationContract] List<string> GetAvailableDatabases();
    /// <summary>
    /// The fault contract lets the typed fault thrown by FaultingServer reach the client as
    /// FaultException&lt;ServerExceptions&gt;, with its detail object intact.
    /// </summary>
    [OperationContract, FaultContract(typeof(ServerExceptions))] SearchResult Search(string DatabaseName, Galtarix.QUANODOR.SearchQuery Query);
    [OperationContract] List<string> GetLinesToRecordIDs(string DatabaseName, List<ulong> RecordIDs, int RevisionNumber);
    [OperationContract] string GetLineToRecordID(string DatabaseName, ulong RecordID, int RevisionNumber);
  }

  /// <summary>
  /// Single mode is what WCF requires when a ready-made instance is passed to ServiceHost. Multiple
  /// concurrency lets calls overlap, which is why LinesAsked is locked.
  /// </summary>
  [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, ConcurrencyMode = ConcurrencyMode.Multiple)]
  public class Server : IServerQuery
  {
    private readonly string _name;
    private readonly int _pingMs;
    /// <summary>
    /// Holds every record id requested through GetLinesToRecordIDs, including single requests.
    /// Lines sent along with search results never appear here.
    /// </summary>
    public readonly List<ulong> LinesAsked = new List<ulong>();

    public Server(string name, int pingMs) { _name = name; _pingMs = pingMs; }

    public Version GetServerClientInterfaceVersion() { return ClientInterfaceVersion.Value; }
    /// <summary>
    /// The sleep makes ping time the only difference between otherwise identical servers, for
    /// example 1500 ms for "slow" against 0 ms for "fast".
    /// </summary>
    public bool Ping() { Thread.Sleep(_pingMs); return true; }
    public List<string> GetAvailableDatabases() { return new List<string> { "Vendors" }; }

    // three hits, as many of them piggybacked as the query asks
    public SearchResult Search(string DatabaseName, Galtarix.QUANODOR.SearchQuery Query)
    {
      var result = new SearchResult { ProcessedBy = _name, RevisionNumber = 1, PiggybackRecords = new List<string>() };
      foreach (ulong id in new ulong[] { 1, 2, 3 })
      {
        result.Results.Add(new ResultItem { RecordId = id });
        // With NumberOfPiggybackRecords set to 2, ids 1 and 2 get lines and id 3 does not. The
        // text matches GetLinesToRecordIDs, so only LinesAsked shows where a line came from.
        if ((int)id <= Query.NumberOfPiggybackRecords)
          result.PiggybackRecords.Add(_name + " line " + id);
      }
      return result;
    }

    public List<string> GetLinesToRecordIDs(string DatabaseName, List<ulong> RecordIDs, int RevisionNumber)
    {
      lock (LinesAsked)
        LinesAsked.AddRange(RecordIDs);
      return RecordIDs.Select(id => _name + " line " + id).ToList();
    }

    public string GetLineToRecordID(string DatabaseName, ulong RecordID, int RevisionNumber)
    {
      // Routing through the list method means single requests are recorded in LinesAsked as well.
      return GetLinesToRecordIDs(DatabaseName, new List<ulong> { RecordID }, RevisionNumber)[0];
    }

    /// <summary>
    /// The port comes from ReservedPort. The reservation is disposed as the using block exits on
    /// return, after the host is open.
    /// </summary>
    public static ServiceHost Start(Server server, out int port)
    {
      using (var reserved = new ReservedPort())
      {
        port = reserved.Port;
        var host = new ServiceHost(server, new Uri(string.Format("net.tcp://localhost:{0}/Galtarix/QUANODOR/", port)));
        host.AddServiceEndpoint(typeof(IServerQuery), new NetTcpBinding(SecurityMode.None), "Client");
        host.Open();
        return host;
      }
    }
  }

  // A server that answers every search, and the second ping (the probe's own, after the host list's), with a fault.
  [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single)]
  public class FaultingServer : Server, IServerQuery
  {
    private int _pings;
    public FaultingServer() : base("faulting", 0) { }
    /// <summary>
    /// Pings one and three onward return true; only the ping where the counter reads 1 throws.
    /// </summary>
    public new bool Ping() { if (_pings++ == 1) throw new FaultException("ping refused"); return true; }
    public new SearchResult Search(string DatabaseName, Galtarix.QUANODOR.SearchQuery Query) { throw new FaultException<ServerExceptions>(new ServerExceptions(eExceptionType.expected), "no such database"); }
  }

  public class RemoteRecordSearchTests
  {
    /// <summary>
    /// xUnit builds a new instance for each test, so this registry value is written before every
    /// test.
    /// </summary>
    public RemoteRecordSearchTests()
    {
      // time enough for the first pings, which also connect
      using (var key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(@"SOFTWARE\Galtarix\SearchMatchingServer\5.5"))
        key.SetValue("PingTimeOut", "10000");
    }

    [Fact]
    public void SearchGoesToTheFastestHostAndFailsOverToTheNext()
    {
      int slowPort, fastPort;
      ServiceHost slow = Server.Start(new Server("slow", 1500), out slowPort);
      ServiceHost fast = Server.Start(new Server("fast", 0), out fastPort);
      try
      {
        // every line piggybacked, so that no prefetch runs on when the fast host closes: under Mono its failover, at the
        // same time as the search's, can fail on the slow host's channel too and mark that host dead
        using (var search = new mRemoteRecordSearch(100, 3))
        {
          search.SetScriptExecutionMode(eScriptExecutionMode.Primary);
          search.AddHost("localhost", slowPort, eDBExecutionMode.ePrimary, "Default");
          search.AddHost("localhost", fastPort, eDBExecutionMode.eBoth, "Default");

          // Both hosts serve the database. The 1500 ms ping delay is what steers the first search
          // to "fast".
          Assert.Equal("fast", search.SearchForRecord("Vendors", new Galtarix.QUANODOR.SearchQuery()).ProcessedBy);
          // Close, not Abort: Mono's Abort stops the listener while it is still open, and its pending accept, begun
          // again on the stopped listener, throws on a pool thread, which ends the test host
          fast.Close();
          // The same client object must now reach "slow", so the failed host has to be dropped
          // without losing the remaining one.
          Assert.Equal("slow", search.SearchForRecord("Vendors", new Galtarix.QUANODOR.SearchQuery()).ProcessedBy);
        }
      }
      finally
      {
        slow.Close();
        fast.Close();
      }
    }

    [Fact]
    public void RecordLinesComeWithTheResultsOrFromTheServer()
    {
      int port;
      var server = new Server("fast", 0);
      ServiceHost host = Server.Start(server, out port);
      try
      {
        using (var search = new mRemoteRecordSearch(100, 1))
        {
          search.SetScriptExecutionMode(eScriptExecutionMode.Primary);
          search.AddHost("localhost", port, eDBExecutionMode.ePrimary, "Default");

          search.SearchForRecord("Vendors", new Galtarix.QUANODOR.SearchQuery());

          Assert.Equal(new[] { "fast line 1", "fast line 2", "fast line 3" }, new ulong[] { 1, 2, 3 }.Select(id => search.GetRecordData("Vendors", id)));
          Assert.DoesNotContain(1UL, server.LinesAsked);
        }
      }
      finally
      {
        host.Close();
      }
    }

    [Fact]
    public void ProbeWithoutAnyAnsweringHostReportsNoServerConnection()
    {
      using (var search = new mRemoteRecordSearch(100, 1))
      {
        search.SetScriptExecutionMode(eScriptExecutionMode.Primary);
        // Nothing is expected to listen on port 1, so every connection attempt fails.
        search.AddHost("localhost", 1, eDBExecutionMode.ePrimary, "Default");

        Assert.Equal(eProbeResult.ePROBE_NO_SERVERCONNECTION, search.ProbeForDatabase("Vendors"));
      }
    }

    [Fact]
    public void ServerFaultsAreReportedAsFaults()
    {
      int port;
      ServiceHost host = Server.Start(new FaultingServer(), out port);
      try
      {
        using (var search = new mRemoteRecordSearch(100, 1))
        {
          search.SetScriptExecutionMode(eScriptExecutionMode.Primary);
          search.AddHost("localhost", port, eDBExecutionMode.ePrimary, "Default");

          Assert.Equal(eProbeResult.ePROBE_EXCEPTION, search.ProbeForDatabase("Vendors"));
          search.ResetHosts();
          // The fault's detail type must survive the trip, so expected is read back from Detail.
          Assert.Equal(eExceptionType.expected, Assert.Throws<FaultException<ServerExceptions>>(() => search.SearchForRecord("Vendors", new Galtarix.QUANODOR.SearchQuery())).Detail.m_ExceptionType);
        }
      }
      finally
      {
        host.Close();
      }
    }
  }
}
