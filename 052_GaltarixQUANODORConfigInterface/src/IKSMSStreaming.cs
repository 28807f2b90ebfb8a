using System.Collections.Generic;
using System.IO;
using System.ServiceModel;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.ConfigInterface
{
  /// <summary>
  /// Streaming interface of a Galtarix Search and Matching server or load balancer: database export and
  /// import packages and uploaded database files. Served at net.tcp://server:port/Galtarix/QUANODOR/Streaming.
  /// </summary>
  [ServiceContract]
  public interface IKSMSStreaming
  {
    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    bool Ping();

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    Stream ExportDatabases(List<ExportDatabaseOptions> settings, string password);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void ImportDatabasesFromStream(FileImportDatabaseMessage message);

    [OperationContract]
    [FaultContract(typeof(ServerExceptions))]
    void UploadFileToServer(FileUploadMessage message);
  }

  /// <summary>
  /// The streaming contract under its newer name.
  /// </summary>
  [ServiceContract]
  public interface IQuanodorStreaming : IKSMSStreaming
  {
  }
}
