namespace Galtarix.QUANODOR.Global
{
    /// <summary>
    /// Der Status, der die Datenbank hat.
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute]
    public enum eKSSStatus
    {
        /// <summary>
        /// Die Datenbank ist bereit zum Verwenden.
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        Ready = 1,
        /// <summary>
        /// Die Datenbank wird gerade geladen.
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        OnLoad = 2,
        /// <summary>
        /// Bei der Datenbank ist ein Fehler aufgetreten.
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        OnError = 3,
    }
}
