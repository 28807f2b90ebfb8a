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
        OmrGroup = 2
    }
}
