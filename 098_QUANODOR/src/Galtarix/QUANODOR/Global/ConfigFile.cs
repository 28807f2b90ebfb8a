/*
 * Reads the administrators group name from the application's appSettings and falls back to the
 * caller's default when the key is missing. A failure while reading is rethrown as a plain
 * Exception with a localized message.
 */
using System;
using System.Configuration;

namespace Galtarix.QUANODOR.Global
{
    public static class ConfigFile
    {
        /// <summary>
        /// Gets QUANODOR administrator group name
        /// </summary>
        public static String GetQuanodorAdministratorsGroupName(String defaultValue)
        {
            String groupName = null;

            try
            {
                groupName = ConfigurationManager.AppSettings["QuanodorAdministratorsGroupName"];
            }
            catch (Exception exception)
            {
                String m = String.Format(Global_lng.FailReadAdministratorsGroupFromConfigFile, exception.Message);
                throw new Exception(m);
            }

            // AppSettings returns null for an absent key, so only that case takes defaultValue.
            return groupName ?? defaultValue;
        }
    }
}
