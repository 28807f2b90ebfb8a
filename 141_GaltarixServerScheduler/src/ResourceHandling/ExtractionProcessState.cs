/*
 * Lists the states an extraction process can be in.
 */
namespace Galtarix.Server.Scheduler.ResourceHandling
{
    public enum ExtractionProcessState
    {
        WaitingForTask,
        ProcessingTask,
        ProcessInitialization,
        InternalManagement
    }
}
