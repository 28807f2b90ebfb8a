namespace Galtarix.QUANODOR
{
    /// <summary>
    /// Enumeratoren zur Kennzeichnung des Datenbanktype einer Relationalen Datenbank
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute]
    public enum eRelationalServerType
    {
        /// <summary>
        /// MS SQL Server
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        MSSql = 1,
        /// <summary>
        /// ODBC Server
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        ODBC = 2,
        /// <summary>
        /// Oracle Datenbank Server
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        Oracle = 3,
        /// <summary>
        /// Alle anderen Datenbank Server
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        Others = 4
    }
}
