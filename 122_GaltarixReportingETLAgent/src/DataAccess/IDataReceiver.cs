/*
 * Receives a batch of objects with a list of correlation strings. Those strings are later passed
 * to Confirm, Delay or Reject, or to the matching Setup...Retry call, and ProcessRetryQueues
 * handles the retries.
 */
using System.Collections.Generic;


namespace Galtarix.Reporting.ETLAgent.DataAccess
{
    public interface IDataReceiver
    {
        void Receive(out List<object> outData, out List<string> correlData);

        void Confirm(List<string> correlData);
        void Delay(List<string> correlData);
        void Reject(List<string> correlData);

        void SetupConfirmRetry(List<string> correlData);
        void SetupDelayRetry(List<string> correlData);
        void SetupRejectRetry(List<string> correlData);

        void ProcessRetryQueues();

        string GetUrl();
        void   SetUrl(string url);
    }
}
