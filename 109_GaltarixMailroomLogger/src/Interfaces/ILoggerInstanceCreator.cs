/*
 * Builds or detaches the log4net logger named by logger type plus module name.
 */
namespace Galtarix.Mailroom.Logger.Interfaces
{
    using log4net;

    public interface ILoggerInstanceCreator
    {
        ILog GetLoggerInstance(string fullpath, string moduleName, LoggerType loggerType, string logHeader);

        void RemoveLoggerInstance(string moduleName, LoggerType loggerType);
    }
}
