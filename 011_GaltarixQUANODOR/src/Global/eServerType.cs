namespace Galtarix.QUANODOR.Global
{
    /// <summary>
    /// Der Typ des Servers.
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute]
    public enum eServerType
    {
        /// <summary>
        /// Ist dieser Server ein LoadBalancer
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        LoadBalancer = 1,
        /// <summary>
        /// Ist dieser Server ein Stand-Alone Server
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        StandaloneServer = 1 << 1,
        /// <summary>
        /// Ist dieser Server ein Cluster Knoten
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        ClusterNode = 1 << 2
    }
}
