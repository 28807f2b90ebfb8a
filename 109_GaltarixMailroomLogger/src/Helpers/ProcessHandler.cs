/*
 * Gets the process id and working-set bytes from System.Diagnostics.Process; GetProcessById throws
 * when no process has the given id.
 */
namespace Galtarix.Mailroom.Logger.Helpers
{
    using System.Diagnostics;
    using Galtarix.Mailroom.Logger.Interfaces;

    public class ProcessHandler : IProcessHandler
    {
        public long GetWorkingSet64(int processId)
        {
            return Process.GetProcessById(processId).WorkingSet64;
        }

        public int GetCurrentProcessId()
        {
            return Process.GetCurrentProcess().Id;
        }
    }
}
