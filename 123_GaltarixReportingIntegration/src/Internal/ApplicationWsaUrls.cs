/*
 * Holds an application id, its target URLs and the time they were last read, and decides when they
 * need refreshing.
 */
namespace Galtarix.Reporting.Integration.Internal
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// URL mapping for Application
    /// </summary>
    class ApplicationWsaUrls
    {
        private const int ReloadInterval = 5; 

        public ApplicationWsaUrls()
        {
            TargetUrls = new List<string>();
            LastReadTime = DateTime.MinValue;
        }

        public string AppId { get; set; }

        public DateTime LastReadTime { get; set; }

        public IList<string> TargetUrls { get; private set; }

        public bool NeedToReload(DateTime currentTime) {
            // The test is strictly greater than 5 seconds: after a read at 10:00:00, a check at
            // 10:00:05 gives false and one at 10:00:06 gives true. The MinValue start always gives
            // true.
            return currentTime.Subtract(LastReadTime).TotalSeconds > ReloadInterval;
        }
    }
}
