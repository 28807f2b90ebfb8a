namespace Galtarix.Server.Scheduler.Interface
{
  /// <summary>
  /// Both is 0, so it is the default value of an unset field.
  /// </summary>
  public enum BatchMode
  {
    Both,     // in multiprocess mode, the scheduler has two servers
              // and must distribute tasks to the correct server instance, depending on where the batch of the task is located
              // in such a mode, the task also must destinguish between operations specific to the first or to the second server
    Server1,  // tasks assigned to server 1
    Server2   // tasks assigned to server 2
  };
}
