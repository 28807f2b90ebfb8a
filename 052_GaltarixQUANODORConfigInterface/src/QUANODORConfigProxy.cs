using System;
using System.Collections.Generic;
using System.ServiceModel;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.ConfigInterface
{
  /// <summary>
  /// Client proxy of the configuration interface; every operation is forwarded through Channel.
  /// </summary>
  public class QUANODORConfigProxy : ClientBase<IKSMSConfiguration>, IKSMSConfiguration
  {
    public QUANODORConfigProxy(System.ServiceModel.Channels.Binding binding, EndpointAddress address)
      : base(binding, address)
    {
    }

    /// <summary>
    /// Close throws on a faulted channel; Abort then tears it down.
    /// </summary>
    public void CloseProxy()
    {
      try
      {
        Close();
      }
      catch (Exception)
      {
        Abort();
      }
    }

    /// <summary>
    /// True when the server's configuration interface is newer than the given version. Servers without
    /// the version operation have interface 1.0.
    /// </summary>
    public bool IsServerConfigurationInterfaceIsGreaterThan(Version version)
    {
      Version serverVersion;
      try
      {
        serverVersion = Channel.GetServerConfigurationInterfaceVersion();
      }
      catch (ActionNotSupportedException)
      {
        serverVersion = new Version(1, 0);
      }
      return serverVersion > version;
    }

    public eKSSStatus GetSearchServerStatus()
    {
      return Channel.GetSearchServerStatus();
    }

    public eInstanceType GetSearchServerType()
    {
      return Channel.GetSearchServerType();
    }

    public bool PingWithCredentials()
    {
      return Channel.PingWithCredentials();
    }

    public Version GetServerConfigurationInterfaceVersion()
    {
      return Channel.GetServerConfigurationInterfaceVersion();
    }

    public List<string> GetAvailableDatabases()
    {
      return Channel.GetAvailableDatabases();
    }

    public bool AddDatabase(string databaseName, eDatabaseType databaseType)
    {
      return Channel.AddDatabase(databaseName, databaseType);
    }

    public bool RemoveDatabase(string databaseName)
    {
      return Channel.RemoveDatabase(databaseName);
    }

    public bool RemoveAllDatabases()
    {
      return Channel.RemoveAllDatabases();
    }

    public bool RenameDatabase(string oldName, string newName)
    {
      return Channel.RenameDatabase(oldName, newName);
    }

    public List<List<string>> GetFirstLines(string databaseName, int numberOfLines, DatabaseProperties databaseProperties)
    {
      return Channel.GetFirstLines(databaseName, numberOfLines, databaseProperties);
    }

    public List<List<string>> GetOriginalFirstLines(string databaseName, int count, DatabaseProperties databaseProperties)
    {
      return Channel.GetOriginalFirstLines(databaseName, count, databaseProperties);
    }

    public DatabaseProperties GetDatabaseProperties(string databaseName)
    {
      return Channel.GetDatabaseProperties(databaseName);
    }

    public void RecordsOnImport(string databaseName, out long currentlyImportedRecords, out long totalNumberRecords)
    {
      Channel.RecordsOnImport(databaseName, out currentlyImportedRecords, out totalNumberRecords);
    }

    public eDatabaseConfigurationStatus GetDatabaseStatus(string databaseName)
    {
      return Channel.GetDatabaseStatus(databaseName);
    }

    public eDatabaseType GetDatabaseType(string databaseName)
    {
      return Channel.GetDatabaseType(databaseName);
    }

    public void CancelImport(string databaseName)
    {
      Channel.CancelImport(databaseName);
    }

    public void DatabaseIsActive(string databaseName, bool isActive)
    {
      Channel.DatabaseIsActive(databaseName, isActive);
    }

    public void UnloadDatabae(string databaseName)
    {
      Channel.UnloadDatabae(databaseName);
    }

    public void GoInErrorStateWhenImportFails(string databaseName, bool goInErrorState)
    {
      Channel.GoInErrorStateWhenImportFails(databaseName, goInErrorState);
    }

    public void AutomaticUpdate(string databaseName, AutomaticUpdate automaticUpdate, string storedProcedureUsed)
    {
      Channel.AutomaticUpdate(databaseName, automaticUpdate, storedProcedureUsed);
    }

    public void LoadOnDemand(string databaseName, bool load, TimeSpan time)
    {
      Channel.LoadOnDemand(databaseName, load, time);
    }

    public void ImportDatabase(DatabaseProperties databaseProperties)
    {
      Channel.ImportDatabase(databaseProperties);
    }

    public void ForceChangeDatabaseStatus(Guid masterGuid, string databaseName, eDatabaseConfigurationStatus type)
    {
      Channel.ForceChangeDatabaseStatus(masterGuid, databaseName, type);
    }

    public List<string> GetRecentLogMessages()
    {
      return Channel.GetRecentLogMessages();
    }

    public List<string> GetRecentErrorLogMessages()
    {
      return Channel.GetRecentErrorLogMessages();
    }

    public void GetErrorCounters(out int warningCounter, out int errorCounter)
    {
      Channel.GetErrorCounters(out warningCounter, out errorCounter);
    }

    public void ResetErrorCounters()
    {
      Channel.ResetErrorCounters();
    }

    public Guid AddNewNode(ClusterNode node)
    {
      return Channel.AddNewNode(node);
    }

    public void DeleteNode(Guid identifier)
    {
      Channel.DeleteNode(identifier);
    }

    public int GetRevisionToDatabase(string database)
    {
      return Channel.GetRevisionToDatabase(database);
    }

    public List<ClusterNode> GetClusterNodes()
    {
      return Channel.GetClusterNodes();
    }

    public void PortClusterNodeToStandalone()
    {
      Channel.PortClusterNodeToStandalone();
    }

    public void ForceOverwriteSQLPasswortToGivenDatabase(Guid masterGuid, string databaseName, string cleartextPassword)
    {
      Channel.ForceOverwriteSQLPasswortToGivenDatabase(masterGuid, databaseName, cleartextPassword);
    }

    public void SetMasterNode(Guid newMasterGuid)
    {
      Channel.SetMasterNode(newMasterGuid);
    }

    public void ShareClusterNodes(List<ClusterNode> nodes)
    {
      Channel.ShareClusterNodes(nodes);
    }

    public List<string> GetRelationalDatabaseServersInNetwork(eRelationalServerType relationalDatabaseType)
    {
      return Channel.GetRelationalDatabaseServersInNetwork(relationalDatabaseType);
    }

    public List<string> GetListOfDatabasesFromRelationalDatabaseServer(RelationalConnectionObject connectionObject)
    {
      return Channel.GetListOfDatabasesFromRelationalDatabaseServer(connectionObject);
    }

    public bool AreDriversInstalled(RelationalConnectionObject connectionObject)
    {
      return Channel.AreDriversInstalled(connectionObject);
    }

    public bool TestDatabaseConnection(RelationalConnectionObject connectionObject)
    {
      return Channel.TestDatabaseConnection(connectionObject);
    }

    public List<string> GetTablesAndViewsAndStoredProcedureFromRelationalDatabase(RelationalConnectionObject connectionObject)
    {
      return Channel.GetTablesAndViewsAndStoredProcedureFromRelationalDatabase(connectionObject);
    }

    public List<string> GetOnlyStoredProcedureFromRelationalDatabase(RelationalConnectionObject connectionObject)
    {
      return Channel.GetOnlyStoredProcedureFromRelationalDatabase(connectionObject);
    }

    public List<List<string>> GetPreviewFromRelationalDatabase(RelationalConnectionObject connectionObject)
    {
      return Channel.GetPreviewFromRelationalDatabase(connectionObject);
    }
  }
}
