/*
 * Registers the server's performance counter category when it is missing, then opens one writable
 * counter per name and stores it in a static field for other server code to update.
 * InitPerformanceCounter must run before any PerformanceCounter field is used, because those
 * fields are null until then. The three floating averages are created when the type initializes,
 * each with a one-hour window, and they do not depend on that call. Each field is tied to its
 * counter only by its index into CounterNames.
 */
using System;
using System.Diagnostics;
using Galtarix.QUANODOR.Shared;

namespace Galtarix.QUANODOR.Server
{
    /// <summary>
    /// The server's performance counters (category "Galtarix Search and Matching Server", created when missing) and
    /// the floating averages that the hourly and timing counters are computed from.
    /// </summary>
    internal static class QUANODORPerformanceCounter
    {
        /// <summary>
        /// The same name both creates the category and opens every counter, so the two always refer
        /// to one category.
        /// </summary>
        private const string CategoryName = "Galtarix Search and Matching Server";

        /// <summary>
        /// These fields are null until InitPerformanceCounter assigns them.
        /// </summary>
        internal static PerformanceCounter NumberOfActiveDatabases;
        internal static PerformanceCounter NumberOfAutomaticImports;
        internal static PerformanceCounter NumberOfManualImports;
        internal static PerformanceCounter NumberOfFailedImports;
        internal static PerformanceCounter NumberOfSkippedAutomaticImports;
        internal static PerformanceCounter NumberOfDBLoadsOnDemand;
        internal static PerformanceCounter NumberOfDBUnloadsByTimeout;
        internal static PerformanceCounter NumberOfSearchRequests;
        internal static PerformanceCounter NumberOfSearchHits;
        internal static PerformanceCounter NumberOfRetrievedRecords;
        internal static PerformanceCounter AvgNumberOfSearchRequests;
        internal static PerformanceCounter AvgSearchDuration;
        internal static PerformanceCounter AvgRecordRetrievalTime;
        internal static PerformanceCounter ServerRuntime;

        /// <summary>
        /// Each average covers a window of one hour and is kept apart from the Windows counters it
        /// feeds.
        /// </summary>
        internal static readonly FloatingAverageCounter FloatAvgNumberOfSearchRequests = new FloatingAverageCounter(TimeSpan.FromHours(1));
        internal static readonly FloatingAverageCounter FloatAvgSearchDuration = new FloatingAverageCounter(TimeSpan.FromHours(1));
        internal static readonly FloatingAverageCounter FloatAvgRecordRetrievalTime = new FloatingAverageCounter(TimeSpan.FromHours(1));

        /// <summary>
        /// There are 14 names, at indices 0 to 13. Counter(n) reads position n, so reordering or
        /// inserting a name changes which field gets which counter.
        /// </summary>
        private static readonly string[] CounterNames =
        {
            "Active databases", "Automatic imports", "Manual imports", "Failed imports", "Skipped automatic imports",
            "Database loads on demand", "Database unloads by timeout", "Search requests", "Search hits", "Retrieved records",
            "Search requests per hour", "Average search duration (ms)", "Average record retrieval time (ms)", "Server runtime (h)"
        };

        internal static void InitPerformanceCounter()
        {
            // An existing category is left unchanged, so its set of counters stays as it was when
            // first created.
            if (!PerformanceCounterCategory.Exists(CategoryName))
            {
                var counters = new CounterCreationDataCollection();
                foreach (string name in CounterNames)
                {
                    // Every counter is NumberOfItems64, a raw 64-bit value that the system does
                    // not average. The averages and the runtime are therefore stored as plain
                    // numbers, and each counter's help text is its name.
                    counters.Add(new CounterCreationData(name, name, PerformanceCounterType.NumberOfItems64));
                }
                // SingleInstance gives one set of counters per machine, with no named instances.
                PerformanceCounterCategory.Create(CategoryName, CategoryName, PerformanceCounterCategoryType.SingleInstance, counters);
            }

            NumberOfActiveDatabases = Counter(0);
            NumberOfAutomaticImports = Counter(1);
            NumberOfManualImports = Counter(2);
            NumberOfFailedImports = Counter(3);
            NumberOfSkippedAutomaticImports = Counter(4);
            NumberOfDBLoadsOnDemand = Counter(5);
            NumberOfDBUnloadsByTimeout = Counter(6);
            NumberOfSearchRequests = Counter(7);
            NumberOfSearchHits = Counter(8);
            NumberOfRetrievedRecords = Counter(9);
            AvgNumberOfSearchRequests = Counter(10);
            AvgSearchDuration = Counter(11);
            AvgRecordRetrievalTime = Counter(12);
            ServerRuntime = Counter(13);
        }

        private static PerformanceCounter Counter(int index)
        {
            // Passing false opens the counter writable, so the server can set and increment it.
            return new PerformanceCounter(CategoryName, CounterNames[index], false);
        }
    }
}
