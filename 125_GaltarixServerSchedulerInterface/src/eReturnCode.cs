/*
 * Result codes a SchedulerTask carries in ErrorCode; NoError is the default.
 */
namespace Galtarix.Server.Scheduler.Interface
{
  public enum eReturnCode
  {
    NoError,
    TimeoutRetry,
    TaskError,
    SchedulerError
  }
}
