using System.IO;

namespace Galtarix.QUANODOR.Shared
{
    /// <summary>
    /// Gives the Galtarix folder under the shared program data folder, for example
    /// C:\ProgramData\Galtarix.
    /// </summary>
    public static class GlobalSettings
    {
        public static string GetGaltarixProgramDataPath()
        {
            string commonApplicationDataPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData);
            return Path.Combine(commonApplicationDataPath, "Galtarix");
        }

        /// <summary>
        /// Public, static and not read-only, so any caller can change it.
        /// </summary>
        public static string ProductName = "Galtarix Search and Matching Server";
    }
}
