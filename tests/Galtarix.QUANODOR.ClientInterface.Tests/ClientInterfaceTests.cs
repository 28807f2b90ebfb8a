/*
 * Checks the client-side query connection. It verifies that the binding factory copies the
 * client-interface timeouts into plain and secured net.tcp bindings, that a proxy connected to an
 * in-process WCF host can search it, that a malformed server name is refused, and that a query log
 * item survives string serialization. The in-process server speaks interface 1.1 and echoes the
 * query back, so the test can see what crossed the wire. The host is opened on a reserved port and
 * closed in a finally block, so a failed assertion does not leave the listener running.
 */
using System;
using System.Net.Security;
using System.ServiceModel;
using Galtarix.QUANODOR.Global;
using Xunit;

namespace Galtarix.QUANODOR.ClientInterface.Tests
{
  // The part of the query contract that the in-process test server below serves, as an interface 1.1 server.
  [ServiceContract(Name = "IKSMSQuery")]
  public interface ITestQueryServer
  {
    [OperationContract] Version GetServerClientInterfaceVersion();
    [OperationContract] SearchResult Search(string DatabaseName, Galtarix.QUANODOR.SearchQuery Query);
  }

  public class TestQueryServer : ITestQueryServer
  {
    /// <summary>
    /// Reporting 1.1 makes the proxy treat this host as older than 1.2, which the test relies on
    /// when it calls GetServerType.
    /// </summary>
    public Version GetServerClientInterfaceVersion() { return new Version(1, 1); }

    /// <summary>
    /// Builds one result per query word, with the record id taken from the weight at the same
    /// index. The whole Text list goes into WordList as its single entry. For Galtarix with the
    /// default weight and Road with weight 3, the test expects ids 1 and 3.
    /// </summary>
    public SearchResult Search(string DatabaseName, Galtarix.QUANODOR.SearchQuery Query)
    {
      var result = new SearchResult { ProcessedBy = DatabaseName };
      for (int i = 0; i < Query.Text.Count; i++)
        result.Results.Add(new ResultItem { RecordId = (ulong)Query.FieldWeights[i], WordList = { Query.Text } });
      return result;
    }
  }

  public class ClientInterfaceTests
  {
    [Fact]
    public void BindingsTakeTheGivenTimeouts()
    {
      // Four distinct values let each timeout be traced to its own property: receive 5, open 6,
      // send 7, close 8.
      var timeouts = new TcpBindingTimeouts { ClientInterfaceReceiveTimeoutInSecs = 5, ClientInterfaceOpenTimeoutInSecs = 6, ClientInterfaceSendTimeoutInSecs = 7, ClientInterfaceCloseTimeoutInSecs = 8 };

      NetTcpBinding plain = ConnectionHelper.CreateTcpBinding(timeouts);
      NetTcpBinding secure = ConnectionHelper.CreateSecureTcpBinding(timeouts);

      Assert.Equal(new[] { 5.0, 6, 7, 8 }, new[] { plain.ReceiveTimeout.TotalSeconds, plain.OpenTimeout.TotalSeconds, plain.SendTimeout.TotalSeconds, plain.CloseTimeout.TotalSeconds });
      Assert.Equal(SecurityMode.None, plain.Security.Mode);
      // The secured binding uses transport security with encrypt-and-sign and takes the same
      // 6-second open timeout.
      Assert.Equal(new object[] { SecurityMode.Transport, ProtectionLevel.EncryptAndSign, 6.0 }, new object[] { secure.Security.Mode, secure.Security.Transport.ProtectionLevel, secure.OpenTimeout.TotalSeconds });
      // With no timeouts given, the binding falls back to a 10-minute open timeout.
      Assert.Equal(TimeSpan.FromMinutes(10), ConnectionHelper.CreateTcpBinding().OpenTimeout);
    }

    [Fact]
    public void ConnectedProxySearchesTheServerOverNetTcp()
    {
      int port;
      ServiceHost host;
      using (var reserved = new ReservedPort())
      {
        port = reserved.Port;
        host = new ServiceHost(typeof(TestQueryServer), new Uri(string.Format("net.tcp://localhost:{0}/Galtarix/QUANODOR/", port)));
        // The Client endpoint under the base address must be the one that ConnectionHelper.Connect
        // reaches for the search to succeed.
        host.AddServiceEndpoint(typeof(ITestQueryServer), new NetTcpBinding(SecurityMode.None), "Client");
        host.Open();
      }
      try
      {
        QUANODORQueryProxy proxy = ConnectionHelper.Connect("localhost", "", port);
        var query = new Galtarix.QUANODOR.SearchQuery();
        query.AddWord("Galtarix");
        query.AddWord("Road", 3);

        SearchResult result = proxy.Search("Vendors", query);

        Assert.Equal("Vendors", result.ProcessedBy);
        // The record ids are the field weights echoed back by the test server.
        Assert.Equal(new ulong[] { 1, 3 }, new[] { result.Results[0].RecordId, result.Results[1].RecordId });
        Assert.Equal(new[] { "Galtarix", "Road" }, result.Results[1].WordList[0]);
        // GetServerType exists from interface 1.2 on; an older server is not asked.
        var tooOld = Assert.Throws<Exception>(() => proxy.GetServerType());
        // The error names the version the server reported.
        Assert.Contains("'1.1'", tooOld.Message);
        proxy.CloseProxy();
      }
      finally
      {
        host.Close();
      }
    }

    [Fact]
    public void ConnectRefusesAMalformedServerName()
    {
      // A host name containing spaces must be rejected with the address-format message.
      var error = Assert.Throws<Exception>(() => ConnectionHelper.Connect("no such host", "", 22000));

      Assert.StartsWith("The format of the server address or server port is wrong.", error.Message);
    }

    [Fact]
    public void QueryLogItemSurvivesSerialization()
    {
      var item = new QueryLogItem { DatabaseName = "Vendors", SearchTimeInMs = 12, QuanodorServer = "srv", Query = new SearchQuery { MaximumResults = 5 } };
      item.Query.AddWord("Road", 2, SearchStringType.AlfaNum);

      QueryLogItem read = QueryLogItem.DeserializeFromString(QueryLogItem.SerializeToString(item));

      // MaximumResults is compared with 5u because object equality fails if the numeric types
      // differ.
      Assert.Equal(new object[] { "Vendors", 12, "srv", 5u }, new object[] { read.DatabaseName, read.SearchTimeInMs, read.QuanodorServer, read.Query.MaximumResults });
      Assert.Equal(new[] { "Road" }, read.Query.Text);
      Assert.Equal(SearchStringType.AlfaNum, Assert.Single(read.Query.QuerySearchStringTypes));
    }
  }
}
