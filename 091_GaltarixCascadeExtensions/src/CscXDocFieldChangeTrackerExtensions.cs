using System;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Extensions
{
    public static class CscXDocFieldChangeTrackerExtensions
    {
        /// <summary>
        /// Runs the specified <paramref name="executeAction"/> and stops the current change tracking afterwards.
        /// </summary>
        public static void TrackChanges(this ICscXDocFieldChangeTracker current, CscXDocFieldTrackingSettings settings, ICscXDocFields fields, Action executeAction)
        {
            // The cast requires the passed fields to be a CscXDocFields instance; any other
            // implementation throws InvalidCastException before tracking starts.
            current.Start(settings, (CscXDocFields)fields);
            try
            {
                executeAction();
            }
            finally
            {
                // Stop is in a finally block, so tracking ends even when the action throws.
                current.Stop();
            }
        }
    }
}
