/*
 * Registers and opens the Windows performance counters for the scheduler, all in one
 * single-instance category named "Server Scheduler", and builds floating-average helpers alongside
 * them. Until InitPerformanceCounter runs, every counter and helper property here is null. When
 * the category is missing, InitPerformanceCounter first queues each counter's creation data into
 * the shared static collection. The first CreatePerformanceCounter call then creates the category
 * from that collection, and every counter is opened writable and reset to zero. The helpers get a
 * window length read from configuration in minutes, while GetAssemblyPath stands apart and reports
 * the folder of the running assembly.
 */
using System;
using System.Reflection;
using System.IO;
using System.Diagnostics;
using Galtarix.Mailroom.Application;

namespace Galtarix.Server.Scheduler.Interface
{
    public static class SchedulerHelperClass
    {
        /// <summary>
        /// Help text attached to the category itself when PerformanceCounterCategory.Create builds
        /// it; each counter carries its own help text from AddPerformanceCounter.
        /// </summary>
        const string CATEGORY_HELP = "Scheduler Performance Counter";

        /// <summary>
        /// Holds the creation data queued by AddPerformanceCounter. It is read only when
        /// CreatePerformanceCounter finds the category missing, so it must be filled before the
        /// first CreatePerformanceCounter call. When the category already exists nothing is added
        /// and it stays empty.
        /// </summary>
        private static CounterCreationDataCollection m_vCounterCreationDataCollection = new CounterCreationDataCollection();
        /// <summary>
        /// Window length for the floating-average helpers, set from configuration near the end of
        /// the first try block in InitPerformanceCounter. If that block throws before the
        /// assignment, the helpers are built with the default TimeSpan.Zero.
        /// </summary>
        private static TimeSpan _lifeTime;

        /// <summary>
        /// Returns the directory holding the executing assembly. It returns null when Location is
        /// empty, as it is for an assembly loaded from a byte array, when the directory part is
        /// empty, or when that directory does not exist on disk, so callers must handle null.
        /// </summary>
        public static string GetAssemblyPath()
        {
            string strAssemblyPath = System.Reflection.Assembly.GetExecutingAssembly().Location;
            if(!String.IsNullOrEmpty(strAssemblyPath))
            {
                // Path.GetDirectoryName strips the file name, so the result is the folder, not the
                // assembly file itself.
                string strDataDirectory = Path.GetDirectoryName(strAssemblyPath);
                if(!String.IsNullOrEmpty(strDataDirectory))
                {
                    if(Directory.Exists(strDataDirectory))
                    {
                        return strDataDirectory;
                    }
                }
            }

            return null;
        }

        /// <summary>
        /// Total count of batches processed
        /// </summary>
        public static PerformanceCounter NumberOfBatchesProcessed { get; private set; }

        /// <summary>
        /// Average number of batches processed per hour
        /// </summary>
        public static PerformanceCounter AvgNumberOfBatchesProcessed { get; private set; }

        /// <summary>
        /// Runtime of the server in hours
        /// </summary>
        public static PerformanceCounter ServerRuntime { get; private set; }

        /// <summary>
        /// Number of current active sessions
        /// </summary>
        public static PerformanceCounter NumberOfSessions { get; private set; }

        /// <summary>
        /// Average number of sessions
        /// </summary>
        public static PerformanceCounter AvgNumberOfConcurrentSessions { get; private set; }

        /// <summary>
        /// Number of active partitions
        /// </summary>
        public static PerformanceCounter NumberOfPartitions { get; private set; }

        /// <summary>
        /// Average number of active partitions
        /// </summary>
        public static PerformanceCounter AvgNumberOfConcurrentPartitions { get; private set; }

        /// <summary>
        /// Total count of processed documents
        /// </summary>
        public static PerformanceCounter NumberOfDocumentsProcessed { get; private set; }

        /// <summary>
        /// Average number of processed documents
        /// </summary>
        public static PerformanceCounter AvgNumberOfDocumentsProcessed { get; private set; }

        /// <summary>
        /// Total count of processed documents
        /// </summary>
        public static PerformanceCounter NumberOfDocumentsProcessedServer1 { get; private set; }

        /// <summary>
        /// Average number of processed documents
        /// </summary>
        public static PerformanceCounter AvgNumberOfDocumentsProcessedServer1 { get; private set; }

        /// <summary>
        /// Total count of processed documents
        /// </summary>
        public static PerformanceCounter NumberOfDocumentsProcessedServer2 { get; private set; }

        /// <summary>
        /// Average number of processed documents
        /// </summary>
        public static PerformanceCounter AvgNumberOfDocumentsProcessedServer2 { get; private set; }

        /// <summary>
        /// Total count of processed pages
        /// </summary>
        public static PerformanceCounter NumberOfPagesProcessed { get; private set; }

        /// <summary>
        /// Average number of processed pages
        /// </summary>
        public static PerformanceCounter AvgNumberOfPagesProcessed { get; private set; }

        /// <summary>
        /// Total count of extraction processes
        /// </summary>
        public static PerformanceCounter NumberOfExtractionProcesses { get; private set; }

        /// <summary>
        /// Current count of active extraction processes
        /// </summary>
        public static PerformanceCounter NumberOfActiveExtractionProcesses { get; private set; }

        /// <summary>
        /// Total count of recognition processes
        /// </summary>
        public static PerformanceCounter NumberOfRecognitionProcesses { get; private set; }

        /// <summary>
        /// Total count of mailroom processes
        /// </summary>
        public static PerformanceCounter NumberOfMailroomProcesses { get; private set; }

        /// <summary>
        /// Count of automatic restarts of extraction process
        /// </summary>
        public static PerformanceCounter NumberOfAutomaticRestartsOfExtractionProcess { get; private set; }

        /// <summary>
        /// Count of automatic restarts of extraction process with error
        /// </summary>
        public static PerformanceCounter NumberOfAutomaticRestartsOfExtractionProcessWithError { get; private set; }

        /// <summary>
        /// Count of automatic restarts of mailroom process
        /// </summary>
        public static PerformanceCounter NumberOfAutomaticRestartsOfMailroomProcess { get; private set; }

        /// <summary>
        /// Count of automatic restarts of mailroom process with error
        /// </summary>
        public static PerformanceCounter NumberOfAutomaticRestartsOfMailroomProcessWithError { get; private set; }

        /// <summary>
        /// Utilization in percent of number of ExtractionProcesses
        /// </summary>
        public static PerformanceCounter UtilizationOfExtractionProcessInPercent { get; private set; }

        /// <summary>
        /// Specifies a floating average performance counter for Batches
        /// </summary>
        public static FloatingAverageCounter FloatAvgNumberOfBatches { get; private set; }

        /// <summary>
        /// Specifies a floating average performance counter for ConcurrentSessions
        /// </summary>
        public static FloatingAverageCounter FloatAvgNumberOfConcurrentSessions { get; private set; }

        /// <summary>
        /// Specifies a floating average performance counter for ConcurrentPartitions
        /// </summary>
        public static FloatingAverageCounter FloatAvgNumberOfConcurrentPartitions { get; private set; }

        /// <summary>
        /// Specifies a floating average performance counter for Documents
        /// </summary>
        public static FloatingAverageCounter FloatAvgNumberOfDocuments { get; private set; }

        /// <summary>
        /// Specifies a floating average performance counter for Documents
        /// </summary>
        public static FloatingAverageCounter FloatAvgNumberOfDocumentsServer1 { get; private set; }

        /// <summary>
        /// Floating average for documents on the second server, built in InitPerformanceCounter
        /// with the same _lifeTime window as the other helpers.
        /// </summary>
        public static FloatingAverageCounter FloatAvgNumberOfDocumentsServer2 { get; private set; }

        /// <summary>
        /// Specifies a floating average performance counter for Pages
        /// </summary>
        public static FloatingAverageCounter FloatAvgNumberOfPages { get; private set; }

        /// <summary>
        /// Creates the category when it is absent, opens every counter and builds the
        /// floating-average helpers. Both blocks swallow every exception, so a failure part way
        /// through leaves the remaining properties null and callers must cope with that.
        /// </summary>
        public static void InitPerformanceCounter()
        {
            try
            {
                // Creation data is queued only when the category is absent, and an existing
                // category is reused as is. A counter added to this list therefore appears only on
                // a machine where the category is created afresh.
                if (!PerformanceCounterCategory.Exists("Server Scheduler"))
                {
                    // Every counter is NumberOfItems32, a plain 32-bit value the scheduler sets
                    // itself. The per-hour and average counters show only what the code writes
                    // into them, because Windows computes no rate for this type. Each name here
                    // must match its CreatePerformanceCounter call below exactly.
                    AddPerformanceCounter("Server runtime in hours", "Total runtime of the server in hours.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("Batch count", "Indicates the total number of processed batches.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("Batches/hour", "Indicates the average number of batches that are processed per hour.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("Session count", "Indicates the current number of sessions.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("Average session count", "Indicates the average number of concurrent sessions.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("Partition count", "Indicates the current number of partitions.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("Average partition count", "Indicates the average number of concurrently used partitions.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("Document count", "Indicates the total number of processed documents.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("Documents/hour", "Indicates the average number of documents that are processed per hour.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("Document count server 1", "Indicates the total number of processed documents by server server 1.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("Documents/hour server 1", "Indicates the average number of documents that are processed per hour by server server 1.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("Document count server 2", "Indicates the total number of processed documents by server server 2.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("Documents/hour server 2", "Indicates the average number of documents that are processed per hour by server server 2.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("Page count", "Indicates the total number of processed pages.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("Pages/hour", "Indicates the average number of pages that are processed per hour.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("ExtractionProcess count", "Indicates the number of extraction processes.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("ExtractionProcess restart count", "Indicates the number of automatic restarts of the extraction process.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("ExtractionProcess error restart count", "Indicates the number of automatic restarts of the extraction process with error.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("Currently running ExtractionProcess count", "Indicates the number of currently running extraction processes.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("MailroomProcess count", "Indicates the number of mailroom processes.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("MailroomProcess restart count", "Indicates the number of automatic restarts of the mailroom process.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("MailroomProcess error restart count", "Indicates the number of automatic restarts of the mailroom process with error.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("RecognitionProcess count", "Indicates the number of recognition processes.", PerformanceCounterType.NumberOfItems32);
                    AddPerformanceCounter("ExtractionProcess utilization (%)", "Specifies the utilization of the extraction process (in percent).", PerformanceCounterType.NumberOfItems32);
                }

                // The first call here creates the category from the queued collection if it is
                // missing. Opening a name that is not in the category makes the PerformanceCounter
                // constructor throw, and the catch below swallows it, so this counter and every
                // later one stay unset.
                ServerRuntime = CreatePerformanceCounter("Server runtime in hours", "Server Scheduler");
                NumberOfBatchesProcessed = CreatePerformanceCounter("Batch count", "Server Scheduler");
                AvgNumberOfBatchesProcessed = CreatePerformanceCounter("Batches/hour", "Server Scheduler");
                NumberOfSessions = CreatePerformanceCounter("Session count", "Server Scheduler");
                AvgNumberOfConcurrentSessions = CreatePerformanceCounter("Average session count", "Server Scheduler");
                NumberOfPartitions = CreatePerformanceCounter("Partition count", "Server Scheduler");
                AvgNumberOfConcurrentPartitions = CreatePerformanceCounter("Average partition count", "Server Scheduler");
                NumberOfDocumentsProcessed = CreatePerformanceCounter("Document count", "Server Scheduler");
                AvgNumberOfDocumentsProcessed = CreatePerformanceCounter("Documents/hour", "Server Scheduler");
                NumberOfDocumentsProcessedServer1 = CreatePerformanceCounter("Document count server 1", "Server Scheduler");
                AvgNumberOfDocumentsProcessedServer1 = CreatePerformanceCounter("Documents/hour server 1", "Server Scheduler");
                NumberOfDocumentsProcessedServer2 = CreatePerformanceCounter("Document count server 2", "Server Scheduler");
                AvgNumberOfDocumentsProcessedServer2 = CreatePerformanceCounter("Documents/hour server 2", "Server Scheduler");
                NumberOfPagesProcessed = CreatePerformanceCounter("Page count", "Server Scheduler");
                AvgNumberOfPagesProcessed = CreatePerformanceCounter("Pages/hour", "Server Scheduler");
                NumberOfAutomaticRestartsOfExtractionProcess = CreatePerformanceCounter("ExtractionProcess restart count", "Server Scheduler");
                NumberOfAutomaticRestartsOfExtractionProcessWithError = CreatePerformanceCounter("ExtractionProcess error restart count", "Server Scheduler");
                NumberOfAutomaticRestartsOfMailroomProcess = CreatePerformanceCounter("MailroomProcess restart count", "Server Scheduler");
                NumberOfAutomaticRestartsOfMailroomProcessWithError = CreatePerformanceCounter("MailroomProcess error restart count", "Server Scheduler");
                NumberOfExtractionProcesses = CreatePerformanceCounter("ExtractionProcess count", "Server Scheduler");
                NumberOfActiveExtractionProcesses = CreatePerformanceCounter("Currently running ExtractionProcess count", "Server Scheduler");
                NumberOfRecognitionProcesses = CreatePerformanceCounter("RecognitionProcess count", "Server Scheduler");
                NumberOfMailroomProcesses = CreatePerformanceCounter("MailroomProcess count", "Server Scheduler");
                UtilizationOfExtractionProcessInPercent = CreatePerformanceCounter("ExtractionProcess utilization (%)", "Server Scheduler");

                // The configuration value is used as minutes, because new TimeSpan(0, m, 0) with m
                // = 60 gives a one-hour window. It sits inside the first try, so a failure opening
                // any counter skips this assignment.
                _lifeTime = new TimeSpan(0, Configuration.Instance.RegistryKeyLifeTimePerformanceCounter, 0);
            }
            catch
            {
            }

            // This block runs even when the first one failed, so the helpers exist with whatever
            // _lifeTime holds at that point, possibly zero.
            try
            {
                // The seven helpers share one window length and are replaced with new instances on
                // every call to InitPerformanceCounter.
                FloatAvgNumberOfBatches = new FloatingAverageCounter(_lifeTime);
                FloatAvgNumberOfConcurrentPartitions = new FloatingAverageCounter(_lifeTime);
                FloatAvgNumberOfConcurrentSessions = new FloatingAverageCounter(_lifeTime);
                FloatAvgNumberOfDocuments = new FloatingAverageCounter(_lifeTime);
                FloatAvgNumberOfDocumentsServer1 = new FloatingAverageCounter(_lifeTime);
                FloatAvgNumberOfDocumentsServer2 = new FloatingAverageCounter(_lifeTime);
                FloatAvgNumberOfPages = new FloatingAverageCounter(_lifeTime);
            }
            catch
            {
            }
        }

        /// <summary>
        /// Only queues a counter description; nothing is registered with Windows until
        /// PerformanceCounterCategory.Create consumes the whole collection.
        /// </summary>
        private static void AddPerformanceCounter(string counterName, string counterDiscription, PerformanceCounterType counterType)
        {
            CounterCreationData vPerfCount = new CounterCreationData(counterName, counterDiscription, counterType);
            m_vCounterCreationDataCollection.Add(vPerfCount);
        }

        private static PerformanceCounter CreatePerformanceCounter(string counterName, string categoryName)
        {
            // The Exists check means the category is created at most once. After the first call
            // creates it from every queued counter, later calls go straight to opening their
            // counter.
            if (!PerformanceCounterCategory.Exists(categoryName))
            {
                //Create a category
                PerformanceCounterCategory.Create(categoryName, CATEGORY_HELP, PerformanceCounterCategoryType.SingleInstance, m_vCounterCreationDataCollection);
            }

            // Passing readOnly false opens the counter writable so the scheduler can set its
            // value.
            PerformanceCounter prfCount = new PerformanceCounter(categoryName, counterName, false);
            // Resetting RawValue discards any value still held in the system counter, so totals
            // start from zero each time InitPerformanceCounter runs.
            prfCount.RawValue = 0;
            return prfCount;
        }
    }
}
