/*
 * Holds the active log4net ILog and that logger's additivity flag.
 */
namespace Galtarix.Mailroom.Logger.Interfaces
{
    using log4net;

    public interface ILoggerWrapper
    {
        ILog Log { get; set; }
        bool Additivity { get; set; }
    }
}
