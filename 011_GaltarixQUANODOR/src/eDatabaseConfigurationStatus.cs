namespace Galtarix.QUANODOR
{
    /// <summary>
    /// Zustandswerte, die eine Datenbank durchlaufen kann
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute]
    public enum eDatabaseConfigurationStatus
    {
        /// <summary>
        /// Die Datenbank wurde noch nicht für Matchcode vorbereitet
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        Created,
        /// <summary>
        /// Die Datenbank kann verwendet werden
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        Ready,
        /// <summary>
        /// Die Datenbank wird importiert
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        Importing,
        /// <summary>
        /// Die Datenbank wird für das Matchcode vorbereitet
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        Loading,
        /// <summary>
        /// Der Datenbank ist inkonsistent
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        Error,
        /// <summary>
        /// Die Datenbank wird entladen
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        Unloading,
        /// <summary>
        /// Bestätigung für alle Datenbank-Einstellungen ist notwendig
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        ReviewSettings
    }
}
