using FoX.Care2;
using System;
using System.Configuration;

namespace Galtarix.Care2
{
    public class Tools
    {
        #region Logging management

        /// <summary>
        ///  Retrieves if the key EnableFoxComponentsLogging is present in the
        ///  config file and returns it or return the given default value.
        ///  This method is used to show logging by the Fox components.
        /// </summary>
        /// <param name="defaultValue"></param>
        /// <returns></returns>
        public static bool GetEnableFoxComponentsLoggingIfExistsOrSetDefault(bool defaultValue)
        {
            // Reads the optional EnableFoxComponentsLogging setting; a missing or empty value
            // yields defaultValue.
            string value = null;
            string key = "EnableFoxComponentsLogging";
            try
            {
                value = ConfigurationManager.AppSettings[key];
            }
            catch (System.Exception ex)
            {
                // Only the inner message is kept; the original exception type and stack trace are
                // lost.
                throw new System.Exception(string.Format("An error occured while looking for the 'EnableFoxComponentsLogging' key in the config file: {0}", ex.Message));
            }
            
            // bool.Parse accepts "true" or "false" in any case after trimming; any other text
            // throws FormatException rather than falling back to the default.
            if (!string.IsNullOrEmpty(value))
                return bool.Parse(value.Trim());

            return defaultValue;
        }

        /// <summary>
        /// Retrieves if the key FoxComponentsLogFolderPath is present in the
        ///  config file and returns it or return the given default value.
        ///  This method is used to show the folder where the logging shold go.
        /// </summary>
        /// <param name="defaultValue"></param>
        /// <returns></returns>
        public static string GetFoxComponentsLogFolderPathIfExistsOrSetDefault(string defaultValue)
        {
            string value = null;
            string key = "FoxComponentsLogFolderPath";
            try
            {
                value = ConfigurationManager.AppSettings[key];
            }
            catch (System.Exception ex)
            {
                throw new System.Exception(string.Format("An error occured while looking for the 'FoxComponentsLogFolderPath' key in the config file: {0}", ex.Message));
            }

            // A whitespace-only value passes this check and returns an empty string, not
            // defaultValue.
            if (!string.IsNullOrEmpty(value))
                return value.Trim();
            return defaultValue;
        }

        #endregion

        // static set of methods to transform managed strings to native (actually std strings)
        // this is slow but workable. const char * won't do for us because we must have
        // a string we *own*, not some temporary. 
        public static unsafe void ManagedStringToCareString(string source, std.wstring* target)
        {
            // Reserving Length + 1 up front lets the per-character appends avoid regrowth; an
            // empty source reserves 1 and appends nothing. A null source throws.
            Module1.ReserveCareString(target, ((ulong)(source.Length + 1)));
            for (int i = 0; i < source.Length; ++i)
            {
                Char c = source[i];
                // Each call appends one UTF-16 code unit, so a string of length 5 costs five
                // native calls.
                Module1.AppendToCareString(target, 1ul, c);
            }
        }

    }
}
