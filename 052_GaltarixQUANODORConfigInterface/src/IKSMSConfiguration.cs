/*
 * Declares the WCF request-reply contract that clients call to read and change a server. Every
 * operation declares ServerExceptions as its fault contract, so a client can catch a
 * FaultException of that type. No operation is one-way, so even void calls wait for the server.
 * IQuanodorConfiguration inherits all these operations without adding any.
 */
using System;
using System.Collections.Generic;
using System.ServiceModel;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.ConfigInterface
{
  /// <summary>
  /// Configuration interface of a Galtarix Search and Matching server or load balancer: databases, imports,
  /// cluster nodes, logs and relational sources. Served at net.tcp://server:port/Galtarix/QUANODOR/Configuration.
  /// </summary>
  [ServiceContract]
  public interface IKSMSConfiguration
  {
    /// <summary>
    /// Each method name becomes the operation's WCF action. Renaming or retyping a member therefore
    /// changes the wire contract, and clients built against the old one fail.
    /// </summary>
    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    eKSSStatus GetSearchServerStatus();

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    eInstanceType GetSearchServerType();

    /// <summary>
    /// This returns a bool; the server decides what it reports.
    /// </summary>
    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    bool PingWithCredentials();

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    Version GetServerConfigurationInterfaceVersion();

    /// <summary>
    /// The database names come back as one serialized list.
    /// </summary>
    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    List<string> GetAvailableDatabases();

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    bool AddDatabase(string databaseName, eDatabaseType databaseType);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    bool RemoveDatabase(string databaseName);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    bool RemoveAllDatabases();

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    bool RenameDatabase(string oldName, string newName);

    /// <summary>
    /// The result is nested, with one inner list of string cells per row.
    /// </summary>
    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    List<List<string>> GetFirstLines(string databaseName, int numberOfLines, DatabaseProperties databaseProperties);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    List<List<string>> GetOriginalFirstLines(string databaseName, int count, DatabaseProperties databaseProperties);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    DatabaseProperties GetDatabaseProperties(string databaseName);

    /// <summary>
    /// Both out parameters travel in the reply, so WCF fills them only when the call returns.
    /// </summary>
    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void RecordsOnImport(string databaseName, out long currentlyImportedRecords, out long totalNumberRecords);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    eDatabaseConfigurationStatus GetDatabaseStatus(string databaseName);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    eDatabaseType GetDatabaseType(string databaseName);

    /// <summary>
    /// Void operations here remain request-reply: the caller waits and receives the server's fault
    /// if one is thrown.
    /// </summary>
    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void CancelImport(string databaseName);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void DatabaseIsActive(string databaseName, bool isActive);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void UnloadDatabae(string databaseName);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void GoInErrorStateWhenImportFails(string databaseName, bool goInErrorState);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void AutomaticUpdate(string databaseName, AutomaticUpdate automaticUpdate, string storedProcedureUsed);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void LoadOnDemand(string databaseName, bool load, TimeSpan time);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void ImportDatabase(DatabaseProperties databaseProperties);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void ForceChangeDatabaseStatus(Guid masterGuid, string databaseName, eDatabaseConfigurationStatus type);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    List<string> GetRecentLogMessages();

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    List<string> GetRecentErrorLogMessages();

    /// <summary>
    /// Both counters come back together in one reply.
    /// </summary>
    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void GetErrorCounters(out int warningCounter, out int errorCounter);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void ResetErrorCounters();

    /// <summary>
    /// The ClusterNode is serialized into the request, so changing it afterwards on the client does
    /// not affect the call.
    /// </summary>
    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    Guid AddNewNode(ClusterNode node);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void DeleteNode(Guid identifier);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    int GetRevisionToDatabase(string database);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    List<ClusterNode> GetClusterNodes();

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void PortClusterNodeToStandalone();

    /// <summary>
    /// The password travels as a plain string inside the message. Its protection in transit depends
    /// on the binding's security, not on this contract.
    /// </summary>
    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void ForceOverwriteSQLPasswortToGivenDatabase(Guid masterGuid, string databaseName, string cleartextPassword);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void SetMasterNode(Guid newMasterGuid);

    /// <summary>
    /// The whole list goes in one message, so its size is bounded by the binding's maximum message
    /// size.
    /// </summary>
    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void ShareClusterNodes(List<ClusterNode> nodes);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    List<string> GetRelationalDatabaseServersInNetwork(eRelationalServerType relationalDatabaseType);

    /// <summary>
    /// Each relational operation receives one RelationalConnectionObject serialized with that call.
    /// The contract keeps no connection state between calls.
    /// </summary>
    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    List<string> GetListOfDatabasesFromRelationalDatabaseServer(RelationalConnectionObject connectionObject);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    bool AreDriversInstalled(RelationalConnectionObject connectionObject);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    bool TestDatabaseConnection(RelationalConnectionObject connectionObject);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    List<string> GetTablesAndViewsAndStoredProcedureFromRelationalDatabase(RelationalConnectionObject connectionObject);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    List<string> GetOnlyStoredProcedureFromRelationalDatabase(RelationalConnectionObject connectionObject);

    /// <summary>
    /// The preview comes back like GetFirstLines, as one inner list of strings per row.
    /// </summary>
    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    List<List<string>> GetPreviewFromRelationalDatabase(RelationalConnectionObject connectionObject);
  }

  /// <summary>
  /// The configuration contract under its newer name.
  /// </summary>
  [ServiceContract]
  public interface IQuanodorConfiguration : IKSMSConfiguration
  {
  }
}
