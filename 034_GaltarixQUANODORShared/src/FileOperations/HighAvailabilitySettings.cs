using System;

namespace Galtarix.QUANODOR.Shared.FileOperations
{
    /// <summary>
    /// How a file operation copes with a file or folder that is still in use: with RetryIfFailed it
    /// is tried again until the operation succeeds or Timeout has passed.
    /// </summary>
    public class HighAvailabilitySettings
    {
        public bool RetryIfFailed { get; private set; }

        public TimeSpan Timeout { get; private set; }

        public HighAvailabilitySettings(bool retryIfFailed, TimeSpan timeout)
        {
            RetryIfFailed = retryIfFailed;
            Timeout = timeout;
        }
    }
}
