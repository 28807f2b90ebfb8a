/*
 * OS details for the log header, plus process id and memory for each line.
 */
namespace Galtarix.Mailroom.Logger.Interfaces
{
    public interface ILogHelper
    {
        long GetMemoryConsumedByCurrentProcessInKb(int processId);

        string GetOsInformation();

        string GetOsProductName();

        int GetCurrentProcessId();
    }
}
