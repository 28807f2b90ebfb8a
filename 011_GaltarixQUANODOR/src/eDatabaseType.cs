namespace Galtarix.QUANODOR
{
    /// <summary>
    /// Definiert die verfügbaren Datenbanksourcen
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute]
    public enum eDatabaseType
    {
        /// <summary>
        /// Eine Textdatei
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        TextFile,
        /// <summary>
        /// Eine Relationale Datenbank
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        RelationalDBServer
    }
}
