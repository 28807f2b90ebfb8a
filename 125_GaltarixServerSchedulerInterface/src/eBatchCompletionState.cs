/*
 * Outcome of waiting for a batch: none left, batch finished, or wait timed out.
 */
namespace Galtarix.Server.Scheduler.Interface
{
  public enum eBatchCompletionState
  {
    NoMoreBatches,
    BatchDone,
    WaitTimedOut
  }
}
