namespace Galtarix.Locator.ZoneWizard
{
    /// <summary>
    /// Contains the possible zone type values.
    /// </summary>
    public enum ZoneType
    {
        /// <summary>
        ///  Text zone type.
        /// </summary>
        Text = 0,
        /// <summary>
        /// OMR zone type.
        /// </summary>
        Omr = 1,
        /// <summary>
        /// OMR group parent zone type.
        /// </summary>
        OmrGroup = 2,
        /// <summary>
        /// A zone of no particular type (named without a type prefix).
        /// </summary>
        Custom = 3,
        // Further names that the zone locator uses.
        IcrZone = Text,
        OmrZone = Omr
    }
}
