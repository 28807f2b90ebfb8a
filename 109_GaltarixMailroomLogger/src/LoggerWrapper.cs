/*
 * Holds the ILog in use and maps Additivity onto its underlying log4net hierarchy logger; while
 * Log is null the getter returns false and the setter does nothing.
 */
namespace Galtarix.Mailroom.Logger
{
    using Galtarix.Mailroom.Logger.Interfaces;
    using log4net;

    public class LoggerWrapper : ILoggerWrapper
    {
        public ILog Log { get; set; }

        public bool Additivity
        {
            get
            {
                return (Log != null && ((log4net.Repository.Hierarchy.Logger) Log.Logger).Additivity);
            }
            set
            {
                if (Log != null)
                {
                    ((log4net.Repository.Hierarchy.Logger) Log.Logger).Additivity = value;
                }
            }
        }
    }
}
