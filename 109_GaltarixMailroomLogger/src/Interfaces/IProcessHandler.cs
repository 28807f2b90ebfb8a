/*
 * Current process id and a process's working-set size in bytes.
 */
namespace Galtarix.Mailroom.Logger.Interfaces
{
    public interface IProcessHandler
    {
        long GetWorkingSet64(int processId);
        int GetCurrentProcessId();
    }
}
