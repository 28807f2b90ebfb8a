using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.ServiceModel.Channels;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.ClientInterface
{
  /// <summary>
  /// Client side proxy used to initiate a search and communicate with the QUANODOR.
  /// </summary>
  public class QuanodorQueryProxy : ClientBase<IQuanodorQuery>, IQuanodorQuery
  {
    public Version ProxyClientInterfaceVersion { get; private set; }
   

    /// <summary>
    /// This constructor takes the binding to be used and the address of the QUANODOR Service. 
    /// </summary>
    public QuanodorQueryProxy(Binding binding, EndpointAddress address)
      : base(binding, address)
    {
      ProxyClientInterfaceVersion = ClientInterfaceVersion.Value;
      if (ChannelFactory != null)
      {
        ChannelFactory.Closed += new EventHandler(ChannelFactoryClosed);
        ChannelFactory.Faulted += new EventHandler(ChannelFactoryFaulted);
        ChannelFactory.Opened += new EventHandler(ChannelFactoryOpened);
      }
      _baseAddress = string.Format("{0}:{1}",
        address.Uri.Host,
        address.Uri.Port);
      ProxyGuid = Guid.NewGuid();
    }

    private readonly string _baseAddress;
    public readonly Guid ProxyGuid;

    ~QuanodorQueryProxy()
    {
      if (ChannelFactory != null)
      {
        ChannelFactory.Closed -= new EventHandler(ChannelFactoryClosed);
        ChannelFactory.Faulted -= new EventHandler(ChannelFactoryFaulted);
        ChannelFactory.Opened -= new EventHandler(ChannelFactoryOpened);
      }
    }

    /// <summary>
    /// Close the proxy connection (using either Close or Abort call on the proxy)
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

    #region IQuanodorQuery Members

    public bool Ping()
    {
      return Channel.Ping();
    }

    public ServerRole GetServerRole()
    {
      return Channel.GetServerRole();
    }

    public Version GetServerClientInterfaceVersion()
    {
      try
      {
        return Channel.GetServerClientInterfaceVersion();
      }
      catch (ActionNotSupportedException)
      {
        //RC1 servers do not support this interface function, return version 1.0 which is the actual RC1 version we know
        return new Version(1, 0);
      }
    }


    public ServerStatus GetSearchServerStatus()
    {
      return Channel.GetSearchServerStatus();
    }

    /// <summary>
    /// Performs a search based on search details specified by the SearchQuery object.
    /// </summary>
    /// <param name="searchQuery">A SearchQuery object containing the search string and other search criteria.</param>
    /// <param name="databaseName">Name of the database to search.</param>
    /// <returns>A SearchResult containing the search results</returns>
    public SearchResult Search(SearchQuery searchQuery, string databaseName)
    {
      return Channel.Search(searchQuery, databaseName);

    }

    /// <summary>
    /// Retrieves a record from Knowledge Base database version.
    /// </summary>
    /// <param name="recordId">The record ID (Positing Number) of the record.</param>
    /// <param name="databaseName">Name of the database to search for the record in.</param>
    /// <param name="databaseRevisionNumber">Database revision number.</param>
    /// <returns>Record splitlines.</returns>
    public List<string> GetRecordSplitLine(ulong recordId, string databaseName, Int32 databaseRevisionNumber)
    {
      return Channel.GetRecordSplitLine(recordId, databaseName, databaseRevisionNumber);
    }

    /// <summary>
    /// Retrieves a record from Knowledge Base database version, without splitting on carriage return (CR).
    /// </summary>
    /// <param name="recordId">The record ID (Positing Number) of the record.</param>
    /// <param name="databaseName">Name of the database to search for the record in.</param>
    /// <param name="databaseRevisionNumber">Database revision number.</param>
    /// <returns>One string, with carriage return (CR) as characters.</returns>
    public string GetRecordLine(ulong recordId, string databaseName, Int32 databaseRevisionNumber)
    {
      return Channel.GetRecordLine(recordId, databaseName, databaseRevisionNumber);
    }

    /// <summary>
    /// Retrieves multiple records from Knowledge Base database version.
    /// The maximum number of records that can be requested by this function per call is 200.
    /// </summary>
    /// <param name="recordIds">The record IDs (Positing Numbers) of the records.</param>
    /// <param name="databaseName">Name of the database to search for the record in.</param>
    /// <param name="databaseRevisionNumber">Database revision number.</param>
    /// <returns>Records.</returns>
    public List<string> GetRecordLines(List<ulong> recordIds, string databaseName, Int32 databaseRevisionNumber)
    {
      return Channel.GetRecordLines(recordIds, databaseName, databaseRevisionNumber);
    }

    /// <summary>
    /// Gets the CRC number for the knowledge base database (both indexes and data part are included in the CRC calculation)
    /// </summary>
    public string GetDatabaseHash(string databaseName)
    {
      return Channel.GetDatabaseHash(databaseName);
    }

    /// <summary>
    /// Gets the databases that are available for search with this QUANODOR instance.
    /// </summary>
    /// <returns>Names of the databases.</returns>
    public List<string> GetAvailableDatabases()
    {
      return Channel.GetAvailableDatabases();
    }


    /// <summary>
    /// Gets the first lines of all the label records in the database.
    /// </summary>
    /// <param name="databaseName">Name of the database</param>
    /// <param name="lineCount">Max number of lines to get in each label</param>
    /// <returns></returns>
    public List<List<string>> GetFirstRecordLines(string databaseName, Int32 lineCount)
    {
      return Channel.GetFirstRecordLines(databaseName, lineCount);
    }

    public DatabaseProperties GetDatabaseProperties(string databaseName)
    {
      return Channel.GetDatabaseProperties(databaseName);
    }

    public void LogMessage(string message)
    {
      Channel.LogMessage(message);
    }

    public ServerType GetServerType()
    {
      Version clientInterfaceServerVersion = GetServerClientInterfaceVersion();
      if (clientInterfaceServerVersion >= new Version(1,2) )
      {
        return Channel.GetServerType();
      }
      else
      {
        throw new Exception(String.Format("Server version '" + clientInterfaceServerVersion.Major + "." + clientInterfaceServerVersion.Minor + "'" +
                                          " does not support the interface: 'GetServerType()'."));
      }
    }

    #endregion

    #region Channel factory event handlers

    private void ChannelFactoryFaulted(object sender, EventArgs e)
    {
    }

    private void ChannelFactoryClosed(object sender, EventArgs e)
    {
    }

    private void ChannelFactoryOpened(object sender, EventArgs e)
    {
    }

    #endregion


    public override string ToString()
    {
      string identificatorString = String.Format("QUANODOR client proxy: '{0}' for QUANODOR server: '{1}'", ProxyGuid, _baseAddress);
      return identificatorString;
    }
  }
}
