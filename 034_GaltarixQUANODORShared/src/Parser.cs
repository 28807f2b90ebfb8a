using System;
using System.Globalization;

namespace Galtarix.QUANODOR.Shared
{
    /// <summary>
    /// Reads time thresholds from the configuration file and the command line: a plain number is
    /// taken as milliseconds, any other text in the TimeSpan form, for example "00:00:02".
    /// </summary>
    public static class Parser
    {
        public static TimeSpan StringToTimeSpan(string value)
        {
            int milliseconds;
            if (int.TryParse(value, NumberStyles.Integer, CultureInfo.InvariantCulture, out milliseconds))
            {
                return TimeSpan.FromMilliseconds(milliseconds);
            }
            return TimeSpan.Parse(value, CultureInfo.InvariantCulture);
        }
    }
}
