using System;
using System.Collections.Generic;
using System.IO;
using System.ServiceModel;

namespace Galtarix.QUANODOR.ConfigInterface
{
  /// <summary>
  /// Client proxy of the streaming interface; every operation is forwarded through Channel.
  /// </summary>
  public class QUANODORStreamingProxy : ClientBase<IKSMSStreaming>, IKSMSStreaming
  {
    public QUANODORStreamingProxy(System.ServiceModel.Channels.Binding binding, EndpointAddress address)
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

    public bool Ping()
    {
      return Channel.Ping();
    }

    public Stream ExportDatabases(List<ExportDatabaseOptions> settings, string password)
    {
      return Channel.ExportDatabases(settings, password);
    }

    public void ImportDatabasesFromStream(FileImportDatabaseMessage message)
    {
      Channel.ImportDatabasesFromStream(message);
    }

    public void UploadFileToServer(FileUploadMessage message)
    {
      Channel.UploadFileToServer(message);
    }
  }
}
