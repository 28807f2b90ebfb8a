// Stand-in for the native document engine: its high-availability settings (CscHighAvailabilityClass). Initialize
// sets them for the whole process, and every CscHighAvailabilityClass created later reads them (as 091's
// HighAvailability expects): whether file operations are retried, for how many seconds, and how long to wait
// between tries.
namespace Galtarix.Cascade.Engine
{
    internal partial class CscHighAvailabilityClass
    {
        private static readonly object Settings = new object();
        private static bool active;
        private static int maxRetrySeconds;
        private static int millisecondsBetweenRetries;

        public override void Initialize(bool UseHighAvailability, int MaxRetrySeconds, int MaxMillSecondsBetweenRetries)
        {
            lock (Settings)
            {
                active = UseHighAvailability;
                maxRetrySeconds = MaxRetrySeconds;
                millisecondsBetweenRetries = MaxMillSecondsBetweenRetries;
            }
        }

        public override bool IsActive
        {
            get { lock (Settings) return active; }
        }

        public override double MaxRetrySeconds
        {
            get { lock (Settings) return maxRetrySeconds; }
        }

        public override int MilliSecondsBetweenRetries
        {
            get { lock (Settings) return millisecondsBetweenRetries; }
        }
    }
}
