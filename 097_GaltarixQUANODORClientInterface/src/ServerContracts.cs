using System.Runtime.Serialization;

namespace Galtarix.QUANODOR.ClientInterface
{
  /// <summary>
  /// Configured role of a server, as IQuanodorQuery.GetServerRole reports it.
  /// </summary>
  [DataContract(Name = "ServerRole", Namespace = Interface.Namespace)]
  public enum ServerRole
  {
    [EnumMember]
    StandAlone,
    [EnumMember]
    ClusterMaster,
    [EnumMember]
    ClusterSlave,
    [EnumMember]
    LoadBalancer
  }

  /// <summary>
  /// Status of a server (the client interface's name for eKSSStatus).
  /// </summary>
  [DataContract(Name = "ServerStatus", Namespace = Interface.Namespace)]
  public enum ServerStatus
  {
    [EnumMember]
    Ready = 1,
    [EnumMember]
    OnLoad = 2,
    [EnumMember]
    OnError = 3
  }

  /// <summary>
  /// Kind of server (the client interface's name for eServerType).
  /// </summary>
  [DataContract(Name = "ServerType", Namespace = Interface.Namespace)]
  public enum ServerType
  {
    [EnumMember]
    LoadBalancer = 1,
    [EnumMember]
    StandaloneServer = 1 << 1,
    [EnumMember]
    ClusterNode = 1 << 2
  }

  /// <summary>
  /// Event log ids written by the client interface.
  /// </summary>
  public enum EventID
  {
    ServiceConfigurationProblemDetected = 121
  }
}
