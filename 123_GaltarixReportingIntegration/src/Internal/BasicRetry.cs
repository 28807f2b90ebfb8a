/*
 * Runs an action until it succeeds, sleeping a static delay shared by all callers between
 * failures; a failure is rethrown once attempts run out or the optional predicate calls it
 * non-transient.
 */
using System;
using System.Threading;

namespace Galtarix.Reporting.Integration.Internal
{
    internal static class BasicRetry
    {
        private static int retryCount = 5;
        private static TimeSpan delay = TimeSpan.FromSeconds(1);
        public static void Execute(Action action, Func<Exception, bool> isTransientException = null)
        {
            var exceptions = 0;

            while (true)
            {
                try
                {
                    action();
                    break;
                }
                catch (ThreadAbortException) {
                    break;
                } catch (Exception ex)
                {
                    exceptions++;

                    // With retryCount 5, failures one to five retry; the sixth makes exceptions 6
                    // and is rethrown.
                    if (exceptions > retryCount || ((isTransientException != null) && !isTransientException(ex)))
                        throw;
                }
                Thread.Sleep(delay);
            }
        }

        public static void SetDelay(int seconds)
        {
            delay = TimeSpan.FromSeconds(seconds);
        }
    }
}
