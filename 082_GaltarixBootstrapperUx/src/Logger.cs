/*
 * Writes UX log lines through the Burn engine with a "UX: " prefix. The engine is held in a static
 * field that CreateLogger overwrites, so the most recently created logger's engine serves every
 * instance and LogStatic. LogStatic does nothing until some logger exists.
 */
using Galtarix.Bootstrapper.Ux.Interfaces;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux
{
    public class Logger : ILogger
    {
        private static IEngine _engine;

        private Logger(IEngine engine)
        {
            _engine = engine;
        }

        public static Logger CreateLogger(IEngine engine)
        {
            return new Logger(engine);
        }

        public static void LogStatic(LogLevel logLevel, string message)
        {
            _engine?.Log(logLevel, $"UX: {message}");
        }

        public void Log(LogLevel logLevel, string message)
        {
            _engine.Log(logLevel, $"UX: {message}");
        }

        public void LogWarning(string message)
        {
            _engine.Log(LogLevel.Standard, $"UX: Warning - {message}");
        }
    }
}
