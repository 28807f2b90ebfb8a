using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.ServiceModel;
using System.Threading;
using System.Windows.Forms;
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Global;
using Xunit;

namespace Galtarix.QUANODOR.AdministrationUI.Tests
{
  // The part of the configuration contract that the administration window reads from a stand-alone server.
  [ServiceContract(Name = "IKSMSConfiguration")]
  public interface IServerConfiguration
  {
    [OperationContract] bool PingWithCredentials();
    [OperationContract] eInstanceType GetSearchServerType();
    [OperationContract] List<string> GetAvailableDatabases();
    [OperationContract] eDatabaseConfigurationStatus GetDatabaseStatus(string databaseName);
    [OperationContract] eDatabaseType GetDatabaseType(string databaseName);
    [OperationContract] DatabaseProperties GetDatabaseProperties(string databaseName);
    [OperationContract] List<List<string>> GetOriginalFirstLines(string databaseName, int count, DatabaseProperties databaseProperties);
    [OperationContract] void GetErrorCounters(out int warningCounter, out int errorCounter);
    [OperationContract] List<string> GetRecentLogMessages();
    [OperationContract] List<string> GetRecentErrorLogMessages();
  }

  public class Server : IServerConfiguration
  {
    public bool PingWithCredentials() { return true; }
    public eInstanceType GetSearchServerType() { return eInstanceType.StandaloneServer; }
    public List<string> GetAvailableDatabases() { return new List<string> { "Vendors", "Customers" }; }
    public eDatabaseConfigurationStatus GetDatabaseStatus(string databaseName) { return eDatabaseConfigurationStatus.Ready; }
    public eDatabaseType GetDatabaseType(string databaseName) { return eDatabaseType.TextFile; }
    public DatabaseProperties GetDatabaseProperties(string databaseName)
    {
      return new DatabaseProperties { DatabaseName = databaseName, DatabaseSource = databaseName + ".txt", DatabaseIsActive = true, SettingsComplete = true, NumberOfRecords = 1, LastImportTime = DateTime.Now };
    }
    public List<List<string>> GetOriginalFirstLines(string databaseName, int count, DatabaseProperties databaseProperties)
    {
      return new List<List<string>> { new List<string> { "Name", "City" }, new List<string> { "ACME", "Berlin" } };
    }
    public void GetErrorCounters(out int warningCounter, out int errorCounter) { warningCounter = 0; errorCounter = 0; }
    public List<string> GetRecentLogMessages() { return new List<string>(); }
    public List<string> GetRecentErrorLogMessages() { return new List<string>(); }
  }

  public class AdministrationTests
  {
    private static T Find<T>(Control parent, string name) where T : Control
    {
      return (T)parent.Controls.Find(name, true).Single();
    }

    [Fact]
    public void WindowConnectsToTheServerAndListsItsDatabases()
    {
      var listener = new TcpListener(IPAddress.Loopback, 0);
      listener.Start();
      int port = ((IPEndPoint)listener.LocalEndpoint).Port;
      listener.Stop();
      var host = new ServiceHost(typeof(Server), new Uri(string.Format("net.tcp://localhost:{0}/Galtarix/QUANODOR/", port)));
      host.AddServiceEndpoint(typeof(IServerConfiguration), new NetTcpBinding(SecurityMode.None), "Configuration");
      host.Open();

      string title = null;
      var databases = new List<string>();
      var otherWindows = new List<string>();
      var ui = new Thread(() =>
      {
        // the user: logs on to the server in the login dialog; any other window that opens is noted and closed
        var timer = new System.Windows.Forms.Timer { Interval = 200 };
        timer.Tick += (sender, e) =>
        {
          foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
          {
            if (form is ConnectServerDialog)
            {
              Find<ComboBox>(form, "comboBox_ServerName").Text = "localhost";
              Find<TextBox>(form, "textBox_ServerPort").Text = port.ToString();
              Find<Button>(form, "button_OK").PerformClick();
            }
            else if (!(form is DlgConnectionToServer))
            {
              otherWindows.Add(form.Text);
              form.Close();
            }
          }
        };
        timer.Start();
        using (var window = new DlgConnectionToServer())
        {
          title = window.Text;
          databases = Find<ListView>(window, "list_AvailableDBs").Items.Cast<ListViewItem>().Select(item => item.Text).ToList();
        }
        timer.Stop();
      });
      ui.SetApartmentState(ApartmentState.STA);
      ui.Start();
      bool ended = ui.Join(TimeSpan.FromSeconds(60));
      host.Abort();

      Assert.True(ended);
      Assert.Empty(otherWindows);
      Assert.Contains("localhost", title);
      Assert.Equal(new[] { "Customers", "Vendors" }, databases.OrderBy(name => name));
    }
  }
}
