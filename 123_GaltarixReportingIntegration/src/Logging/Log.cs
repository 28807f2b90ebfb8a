namespace Galtarix.Reporting.Integration.Logging
{
    /// <summary>
    /// Event ids of the entries written to the "Reporting" trace source.
    /// </summary>
    internal static class Log
    {
        internal enum EventId
        {
            LogError = 1,
            LogWarning = 2,
            LogInfo = 3,
            Debug = 4,
            EntryDebug = 5,
            ExitDebug = 6
        }
    }
}
