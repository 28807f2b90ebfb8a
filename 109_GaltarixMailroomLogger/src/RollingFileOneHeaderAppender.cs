/*
 * Writes the header only when the locked file stream is empty, so reopening an existing log file
 * does not repeat it.
 */
namespace Galtarix.Mailroom.Logger
{
    using log4net.Appender;

    internal class RollingFileOneHeaderAppender : RollingFileAppender
    {
        protected override void WriteHeader()
        {
            try
            {
                if (LockingModel.AcquireLock().Length == 0)
                {
                    base.WriteHeader();
                }
            }
            finally
            {
                LockingModel.ReleaseLock();
            }
        }
    }
}
