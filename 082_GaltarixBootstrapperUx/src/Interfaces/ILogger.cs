/*
 * Declares logging at an engine log level, plus a shortcut for warnings.
 */
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux.Interfaces
{
    public interface ILogger
    {
        void Log(LogLevel logLevel, string message);
        void LogWarning(string message);
    }
}
