/*
 * Logging levels: All is 0, Error jumps to 2, then Warning 3, Info 4 and Debug 5.
 */
namespace Galtarix.Server.Scheduler.Interface
{
  public enum LogLevel
  {
    All,
    Error = 2,
    Warning,
    Info,
    Debug
  };  
}
