using System.ComponentModel;

namespace Galtarix.QUANODOR.Global
{
    /// <summary>
    /// Der Typ der Servers, der die Anfragen umsetzt.
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute]
    public enum eInstanceType
    {
        /// <summary>
        /// Load Balancer
        /// </summary>
        [Description("Load Balancer")]
        [System.Runtime.Serialization.EnumMember]
        LoadBalancer = 1,
        /// <summary>
        /// Stand-alone Server
        /// </summary>
        [Description("Stand-alone server")]
        [System.Runtime.Serialization.EnumMember]
        StandaloneServer = 1 << 1,
        /// <summary>
        /// Master Node Cluster
        /// </summary>
        [Description("Master node")]
        [System.Runtime.Serialization.EnumMember]
        MasterNode = 1 << 2,
        /// <summary>
        /// Slave Node Cluster
        /// </summary>
        [Description("Slave node")]
        [System.Runtime.Serialization.EnumMember]
        SlaveNode = 1 << 3
    }
}
