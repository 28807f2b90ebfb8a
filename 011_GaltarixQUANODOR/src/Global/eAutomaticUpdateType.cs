namespace Galtarix.QUANODOR.Global
{
    /// <summary>
    /// Kapselt die Einstellungen für automatische Updates
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute]
    public enum eAutomaticUpdateType
    {
        /// <summary>
        /// Jede Stunde
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        eHourly,
        /// <summary>
        /// Täglich
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        eDaily,
        /// <summary>
        /// Wöchentlich
        /// </summary>
        [System.Runtime.Serialization.EnumMember]
        eWeekly
    }
}
