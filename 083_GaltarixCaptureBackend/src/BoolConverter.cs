namespace Galtarix.Capture.Backend
{
    /// <summary>
    /// Handles conversion between native C# bool objects and XML representations.
    /// </summary>
    public class BoolConverter
    {
        /// <summary>
        /// The XML representation of true.
        /// </summary>
        public const string XML_TRUE = "1";

        /// <summary>
        /// The XML representation of false.
        /// </summary>
        public const string XML_FALSE = "0";

        /// <summary>
        /// Converts a XML value into a native boolean value.
        /// </summary>
        /// <param name="value">A string potentially containing a constant.</param>
        /// <returns>A boolean, representing the value that was parsed.</returns>
        public static bool Convert(string value)
        {
            // Only the exact string "1" is true; "true", "True", " 1" and null all become false.
            return value == XML_TRUE;
        }

        /// <summary>
        /// Converts a boolean value into a valid XML value.
        /// </summary>
        /// <param name="value">A boolean value.</param>
        /// <returns>A XML boolean value.</returns>
        public static string ConvertBack(bool value)
        {
            // The output always round-trips through Convert.
            return value ? XML_TRUE : XML_FALSE;
        }
    }
}
