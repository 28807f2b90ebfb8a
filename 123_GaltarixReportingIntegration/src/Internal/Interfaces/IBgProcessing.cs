/*
 * Background sending: sender and resender thread arrays, a stop event, ActivateSenders taking a
 * message count, and CleanUp.
 */
using System.Threading;

namespace Galtarix.Reporting.Integration.Internal.Interfaces
{
  internal interface IBgProcessing
  {
    int ThreadsCount { get; }
    Thread[] Senders { get; set; }
    Thread[] Resenders { get; set; }
    ManualResetEvent EventStopped { get; }

    int ActivateSenders(int numMessages);
    void CleanUp();
  }
}
