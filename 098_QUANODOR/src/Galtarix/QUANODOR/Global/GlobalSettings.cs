using System.Runtime.Serialization;
using System.IO.IsolatedStorage;
using System.Xml.Serialization;


namespace Galtarix.QUANODOR.Global
{
    public enum eImportType
    {
        ManualImport = 1,
        AutomaticImport = 2
    }

    // QUANODORDataContracts.XSDtoC#: <xsd:simpleType name="eServerType">
    [DataContract]
    public enum eServerType
    {
        /// <summary>
        /// The values are powers of two but the enum has no Flags attribute. ClusterNode is 4 where
        /// eInstanceType uses 4 for MasterNode.
        /// </summary>
        [EnumMember]
        LoadBalancer = 1,
        [EnumMember]
        StandaloneServer = 2,
        [EnumMember]
        ClusterNode = 4        
    }        

    [DataContract]
    public enum eAutomaticUpdateType
    {
        /// <summary>
        /// The explicit values must stay stable because they cross the data contract.
        /// </summary>
        [EnumMember]
        eHourly = 0,
        [EnumMember]
        eDaily = 1,
        [EnumMember]
        eWeekly = 2
    }
        
    // QUANODORDataContracts.XSDtoC#: <xsd:simpleType name="eClusterNodeStatus">
    [DataContract]
    public enum eClusterNodeStatus
    {
        /// <summary>
        /// The EnumMember attribute appears before the XML doc comment, so the summary is not
        /// attached to the member.
        /// </summary>
        [EnumMember]
        /// <summary>
        /// Instance has the status Ready
        /// </summary>
        Ready = 1,
        [EnumMember]
        /// <summary>
        /// Instance has the status Locked
        /// </summary>
        Locked = 2,
        [EnumMember]
        /// <summary>
        /// Instance has the status Error
        /// </summary>        
        Error = 3
    }

    // QUANODORDataContracts.XSDtoC#: <xsd:simpleType name="eInstanceType">
    [DataContract]
    public enum eInstanceType
    {
        /// <summary>
        /// The declaration order does not follow the values. LoadBalancer and StandaloneServer
        /// share the values 1 and 2 with eServerType, but a cluster node here is split into
        /// MasterNode 4 and SlaveNode 8.
        /// </summary>
        [EnumMember()]
        [System.ComponentModel.Description("Stand-alone server")]
        /// <summary>
        /// Standalone server
        /// </summary>
        StandaloneServer = 2,

        [EnumMember()]
        [System.ComponentModel.Description("Load balancer")]
        /// <summary>
        /// Loadbalancer
        /// </summary>
        LoadBalancer = 1,

        [EnumMember()]
        [System.ComponentModel.Description("Master node")]
        /// <summary>
        /// MasterNode
        /// </summary>
        MasterNode = 4,

        [EnumMember()]
        [System.ComponentModel.Description("Slave node")]
        /// <summary>
        /// SlaveNode
        /// </summary>
        SlaveNode = 8        
    }
}
