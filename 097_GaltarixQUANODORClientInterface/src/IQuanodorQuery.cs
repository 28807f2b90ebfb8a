using System.Collections.Generic;
using System.ServiceModel;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.ClientInterface
{
  #region Client interface

  /// <summary>
  /// QUANODOR interface used by clients to perform searches and implemented by a quanodor service.
  /// </summary>
  [ServiceContract(Name = "QuanodorQuery", Namespace = Interface.Namespace)]
  public interface IQuanodorQuery
  {
    /// <summary>
    /// Sends a ping to QUANODOR. Used by a client to confirm that connection exists and that QUANODOR is running.
    /// </summary>
    /// <returns>True if connection exists and QUANODOR is running.</returns>
    [OperationContract(Name = "Ping")]
    [FaultContract(typeof(ServerExceptions))]
    bool Ping();

    [OperationContract(Name = "GetServerRole")]
    [FaultContract(typeof(ServerExceptions))]
    ServerRole GetServerRole();

    [OperationContract(Name = "GetServerClientInterfaceVersion")]
    [FaultContract(typeof(ServerExceptions))]
    System.Version GetServerClientInterfaceVersion();

    [OperationContract(Name = "GetSearchServerStatus")]
    [FaultContract(typeof(ServerExceptions))]
    ServerStatus GetSearchServerStatus(); 
    
    /// <summary>
    /// Perform a search according to a given query (SearchQuery).
    /// </summary>
    /// <param name="searchQuery">The search query (SearchQuery) to be processed.</param>
    /// <param name="databaseName">Name of the database to search.</param>
    /// <returns>Search results.</returns>
    [OperationContract(Name = "Search")]
    [FaultContract(typeof(ServerExceptions))]
    SearchResult Search(SearchQuery searchQuery, string databaseName);

    /// <summary>
    /// Retrieve a record from the database version.
    /// </summary>
    /// <param name="recordId">The record ID (Positing Number) of the record.</param>
    /// <param name="databaseName">Name of the database to search for the record in.</param>
    /// <param name="databaseRevisionNumber">Revision number of the database.</param>
    /// <returns>Record splitlines.</returns>
    [OperationContract(Name = "GetRecordSplitLine")]
    [FaultContract(typeof(ServerExceptions))]
    List<string> GetRecordSplitLine(ulong recordId, string databaseName, int databaseRevisionNumber);

    /// <summary>
    /// Retrieve a record from the database version, without splitting on carriage return (CR).
    /// </summary>
    /// <param name="recordId">The record ID (Positing Number) of the record.</param>
    /// <param name="databaseName">Name of the database to search for the record in.</param>
    /// <param name="databaseRevisionNumber">Revision number of the database.</param>
    /// <returns>One string, with carriage return (CR) as characters.</returns>
    [OperationContract(Name = "GetRecordLine")]
    [FaultContract(typeof(ServerExceptions))]
    string GetRecordLine(ulong recordId, string databaseName, int databaseRevisionNumber);

    /// <summary>
    /// Retrieves multiple records from the database version. 
    /// The maximum number of records that can be requested by this function per call is 200.
    /// </summary>
    /// <param name="recordIds">List of the record IDs (Positing Numbers) of the records.</param>
    /// <param name="databaseName">Name of the database to search for the record in.</param>
    /// <param name="databaseRevisionNumber">Database revision, running number for tracking database updates.</param>
    /// <returns>Records.</returns>
    [OperationContract(Name = "GetRecordLines")]
    [FaultContract(typeof(ServerExceptions))]
    List<string> GetRecordLines(List<ulong> recordIds, string databaseName, int databaseRevisionNumber);

    /// <summary>
    /// Gets the CRC number for the knowledge base database (both indexes and data part are included in the CRC calculation)
    /// </summary>
    [OperationContract(Name = "databaseName")]
    [FaultContract(typeof(ServerExceptions))]
    string GetDatabaseHash(string databaseName);

    /// <summary>
    /// Gets the databases that are available for search with this QUANODOR instance.
    /// </summary>
    /// <returns>Names of the databases.</returns>
    [OperationContract(Name = "GetAvailableDatabases")]
    [FaultContract(typeof(ServerExceptions))]
    List<string> GetAvailableDatabases();

    /// <summary>
    /// Get the first lines of all the label records in the database.
    /// </summary>
    /// <param name="databaseName">Name of the database.</param>
    /// <param name="lineCount">Max number of lines to get in each label.</param>
    /// <returns>Two-dimension list of strings (first dimension is a label, second is list of lines - 1,2,3 etc.</returns>
    [OperationContract(Name = "GetFirstRecordLines")]
    [FaultContract(typeof(ServerExceptions))]
    List<List<string>> GetFirstRecordLines(string databaseName, int lineCount);

    [OperationContract(Name = "GetDatabaseProperties")]
    [FaultContract(typeof(ServerExceptions))]
    DatabaseProperties GetDatabaseProperties(string databaseName);

    [OperationContract(Name = "LogMessage")]
    [FaultContract(typeof(ServerExceptions))]
    void LogMessage(string message);

    [OperationContract(Name = "GetServerType")]
    [FaultContract(typeof(ServerExceptions))]
    ServerType GetServerType();
  }
  #endregion
}
