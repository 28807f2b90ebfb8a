using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux
{
    /// <summary>
    /// Code for debugging
    /// </summary>
    public class DebugMode
    {
        /// <summary>
        /// The body is empty, so calls to this method show nothing.
        /// </summary>
        public static void ShowBox(string message)
        {
        }
    }
}
