namespace Galtarix.Cascade.Project
{
    public enum CscRoundingMode
    {
        /// <summary>
        /// Members take implicit values 0 to 4 in declaration order, so reordering changes stored
        /// numbers.
        /// </summary>
        CscRoundingMode001,
        CscRoundingMode005,
        CscRoundingMode010,
        CscRoundingMode050,
        CscRoundingMode100
    }
}
