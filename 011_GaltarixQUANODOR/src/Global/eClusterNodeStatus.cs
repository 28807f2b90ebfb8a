namespace Galtarix.QUANODOR.Global
{
    /// <summary>
    /// Der Status der Clusterknoten
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute]
    public enum eClusterNodeStatus
    {
        /// <summary>
        /// Der Clusterknoten ist bereit
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        Ready = 1,
        /// <summary>
        /// Der Clusterknoten ist gesperrt
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        Locked = 2,
        /// <summary>
        /// Der Clusterknoten hat Fehler
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        Error = 3
    }
}
