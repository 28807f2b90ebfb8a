using System.Diagnostics;

namespace Galtarix.Cascade.Extensions.Common
{
    /// <summary>
    /// The trace of a module: a message with its event type, written to the trace listeners.
    /// </summary>
    public static class Logger
    {
        /// <summary>Writes the message; step 1 marks the start of a step (the default), 2 its end, 0 neither.</summary>
        public static void ModuleTrace(TraceEventType eventType, string message, int step = 1)
        {
            string marker = step == 1 ? "Start: " : step == 2 ? "End: " : string.Empty;
            Trace.WriteLine(marker + message, eventType.ToString());
        }
    }
}
