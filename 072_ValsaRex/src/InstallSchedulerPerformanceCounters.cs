using System;
using System.Collections.Generic;
using System.Linq;
using System.Diagnostics;
using System.ComponentModel;

namespace ValsaRex
{   
    /// <summary>
    /// The installer tool for the ExtractionTaskManagement_Scheduler performance counters.
    /// After installation the the scheduler advances performance values to the counters database.
    /// </summary>
    public class InstallSchedulerPerformanceCounters
    {        
        /// <summary>
        /// Name of the performance counter category.
        /// </summary>
        public const string PERFORMANCE_COUNTERS_CATEGORY_NAME = "Server Scheduler";
        /// <summary>
        /// Additional information for the performance counter category.
        /// </summary>
        public const string PERFORMANCE_COUNTERS_CATEGORY_HELP = "Scheduler Performance Counter";
        

        /// <summary>
        /// Main method to execute installation or uninstallation of the performance counters.
        /// </summary>
        /// <param name="args"></param>
        public static int Main(string[] args)
        {
            try
            {
                // Exactly one argument is accepted; none or several end with exit code 1.
                if (args.Length == 1)
                {
                    string arg = args.First();
                    // The comparison is exact and case-sensitive, so "/Install" or "install" count
                    // as invalid arguments.
                    bool install = arg.Equals("/install");
                    bool uninstall = arg.Equals("/uninstall");

                    // The argument must equal exactly one of the two switches; anything else is
                    // rejected.
                    if (install == true && uninstall == true || install == false && uninstall == false)
                    {
                        throw new ArgumentException();
                    }
                    if(install)
                    {
                        List<CounterCreationData> newCounters = new List<CounterCreationData>();
                        // Passing null when the category is missing makes AddCounters list every
                        // counter as new.
                        if (PerformanceCategoryExists())
                        {
                            AddCounters(newCounters, GetPerformanceCategory());
                        }
                        else
                        {
                            AddCounters(newCounters, null);
                        }
                        // Runs even when no counter is missing, so the category is always deleted
                        // and created again, with the existing counter values restored.
                        ExtendPerformanceCounters(newCounters);
                    }
                    else if (uninstall && PerformanceCategoryExists())
                    {
                        RemovePerformanceCategory();
                    }
                }
                else
                {
                    throw new ArgumentException();
                }
                return 0;
            }
            catch
            {
                return 1;
            }
        }

        /// <summary>
        /// Defines the performance counters properties.
        /// These counters are getting installed for the scheduler ExtractionTaskManagement.
        /// </summary>
        /// <param name="newCounters">List of new performance counters.</param>
        /// <param name="category">Existing category of performance counters.</param>
        private static void AddCounters(List<CounterCreationData> newCounters, PerformanceCounterCategory category)
        {
            // All counters are NumberOfItems32, single plain values that need no base counter.
            // Their order here is the order they are appended to the category.
            AddCounter(newCounters, "Server runtime in hours", "Total runtime of the scheduler process since it has been started in hours", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "Batch count", "Total number of processed batches since the scheduler process is started", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "Batches/hour", "Average number of processed batches per hour", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "Session count", "Number of concurrently working batch processes", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "Average session count", "Average number of concurrently working batch processes", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "Partition count", "Number of concurrently working partitions, one partition is related to one project.", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "Average partition count", "Average number of concurrently working partitions, one partition is related to one project.", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "Document count", "Total number of processed documents since the scheduler process is started", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "Documents/hour", "Average number of processed documents per hour", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "Page count", "Total number of processed pages since the scheduler process is started", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "Pages/hour", "Average number of processed pages per hour", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "ExtractionProcess count", "Number of concurrently running extraction processes", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "ExtractionProcess restart count", "Number of automatic restarts of the extraction process since the scheduler process is started", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "ExtractionProcess error restart count", "Number of restarts of the extraction process forced by an error since the scheduler process is started", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "Currently running ExtractionProcess count", "Number of concurrent running extraction processes", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "MailroomProcess count", "Number of concurrent running batch processes", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "MailroomProcess restart count", "Number of automatic restarts of the batch process since the scheduler process is started", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "MailroomProcess error restart count", "Number of restarts of the batch process forced by an error since the scheduler process is started", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "RecognitionProcess count", "Number of concurrently running recognition processes", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "ExtractionProcess utilization (%)", "Workload of all concurrently running extraction processes in percent", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "Document count server 1", "Total number of documents processed by server 1 since the scheduler process is started", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "Documents/hour server 1", "Average number of documents processed by server 1 per hour", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "Document count server 2", "Total number of documents processed by server 2 since the scheduler process is started", PerformanceCounterType.NumberOfItems32, category);
            AddCounter(newCounters, "Documents/hour server 2", "Average number of documents processed by server 2 per hour", PerformanceCounterType.NumberOfItems32, category);
        }

        /// <summary>
        /// Adds a new Counter to the performance counter list.
        /// </summary>
        /// <param name="newCounters">List of new performance counters.</param>
        /// <param name="counterName">Name of the new performance counter.</param>
        /// <param name="counterHelp">Additional information of the performance counter.</param>
        /// <param name="counterType">Type of the performance counter.</param>
        private static void AddCounter(List<CounterCreationData> newCounters, string counterName, string counterHelp, PerformanceCounterType counterType, PerformanceCounterCategory category)
        {
            // With a category, only counters whose names are not yet registered are added, so
            // repeated installs never define the same name twice. Without a category, every
            // counter is added.
            if(category != null)
            {
                if(!category.CounterExists(counterName))
                {
                    newCounters.Add(new CounterCreationData(counterName, counterHelp, counterType));
                }
            }
            else
            {
                newCounters.Add(new CounterCreationData(counterName, counterHelp, counterType));
            }
        }

        #region // performance counters
        /// <summary>
        /// Uses the defined performance counters to create a new category of counters.
        /// </summary>
        /// <param name="counters">The definition of the new performance counters.</param>
        /// <returns>A new Performance counter category.</returns>
        public static PerformanceCounterCategory CreatePerformanceCategory(CounterCreationDataCollection counters)
        {
            // The category is single-instance, so each counter has one value and no named
            // instances.
            return PerformanceCounterCategory.Create(PERFORMANCE_COUNTERS_CATEGORY_NAME, PERFORMANCE_COUNTERS_CATEGORY_HELP, PerformanceCounterCategoryType.SingleInstance, counters);
        }

        /// <summary>
        /// Checks if the Performance Counter Category already exists.
        /// </summary>
        /// <returns>True if the Performance Counter Category does exists, otherwise false.</returns>
        public static bool PerformanceCategoryExists()
        {
            return PerformanceCounterCategory.Exists(PERFORMANCE_COUNTERS_CATEGORY_NAME);
        }

        /// <summary>
        /// Gets the Performance Counter Category.
        /// </summary>
        /// <returns>The Performance Counter Category.</returns>
        public static PerformanceCounterCategory GetPerformanceCategory()
        {
            // Looks the category up by exact name among all categories on the machine and returns
            // null when none matches.
            return PerformanceCounterCategory.GetCategories().FirstOrDefault(c => c.CategoryName == PERFORMANCE_COUNTERS_CATEGORY_NAME);
        }

        /// <summary>
        /// Uninstalls the Performance Counter Category.
        /// </summary>
        public static void RemovePerformanceCategory()
        {
            PerformanceCounterCategory.Delete(PERFORMANCE_COUNTERS_CATEGORY_NAME);
        }

        /// <summary>
        /// Gets all performance counters of the Performance Counter Category.
        /// </summary>
        /// <param name="category">The Performance Counter Category.</param>
        /// <returns>List with all Performance Counters of the category.</returns> 
        public static List<PerformanceCounter> GetCounters(PerformanceCounterCategory category)
        {
            // A missing category is treated as having no counters, so the extend step also works
            // on a first install.
            if (category == null)
            {
                return new List<PerformanceCounter>();
            }
            return category.GetCounters().ToList();
        }

        /// <summary>
        /// Saves the Performance Counter Data of the given counters.
        /// </summary>
        /// <param name="counters">List of Performance Counters.</param>
        /// <returns>List of Performance Counter Data.</returns>
        public static List<Tuple<long, CounterCreationData>> CreatePerformanceCounterData(List<PerformanceCounter> counters)
        {
            List<Tuple<long,CounterCreationData>> data = new List<Tuple<long, CounterCreationData>>();
            foreach (PerformanceCounter counter in counters)
            {
                // Only the definition is copied, not the counter object, so it can be used to
                // create the category again after the old one is deleted.
                CounterCreationData creationData = new CounterCreationData();
                creationData.CounterHelp = counter.CounterHelp;
                creationData.CounterName = counter.CounterName;
                creationData.CounterType = counter.CounterType;
                // RawValue is read at this moment; changes the scheduler makes after this read and
                // before the category is deleted are lost.
                Tuple<long, CounterCreationData> tuple = new Tuple<long, CounterCreationData>(counter.RawValue, creationData);
                data.Add(tuple);
            }
            return data;
        }

        /// <summary>
        /// Installs the new performance counters and addes them to the already installed performance counters.
        /// </summary>
        /// <param name="newCounters"></param>
        public static void ExtendPerformanceCounters(List<CounterCreationData> newCounters)
        {
            // The category is read again here so counters that already exist can be rebuilt with
            // it; a category cannot be extended in place, only deleted and created anew.
            List<PerformanceCounter> oldCounters = GetCounters(InstallSchedulerPerformanceCounters.GetPerformanceCategory());
            // Name, help, type and current raw value of each existing counter are captured before
            // the category is deleted, because deleting it discards them.
            List<Tuple<long, CounterCreationData>> oldCounterData = CreatePerformanceCounterData(oldCounters);
            // Existing definitions come first and the missing ones are appended, so the new
            // category holds the union. Example: 20 existing counters plus 4 missing ones give 24
            // definitions.
            CounterCreationDataCollection counterCollection = new CounterCreationDataCollection(oldCounterData.Select(tuple => tuple.Item2).ToArray());
            counterCollection.AddRange(newCounters.ToArray());

            // Create fails while a category with this name exists, so the old one must be removed
            // first; when nothing was installed before, there is nothing to remove.
            if (InstallSchedulerPerformanceCounters.PerformanceCategoryExists())
            {
                InstallSchedulerPerformanceCounters.RemovePerformanceCategory();
            }

            // From here on the old category is gone. If Create throws, the counters are not
            // installed and Main returns 1.
            PerformanceCounterCategory category = InstallSchedulerPerformanceCounters.CreatePerformanceCategory(new CounterCreationDataCollection(counterCollection));
            List<PerformanceCounter> counters = InstallSchedulerPerformanceCounters.GetCounters(category);
            // Only the old counters get a value back; newly added counters keep the value they are
            // created with.
            foreach (var tuple in oldCounterData)
            {
                // Find relies on every saved name being present in the new category, which holds
                // because each saved definition was put into the collection.
                PerformanceCounter counter = counters.Find(c => c.CounterName == tuple.Item2.CounterName);
                // Counters returned by the category are read-only, and setting RawValue requires
                // write access.
                counter.ReadOnly = false;
                counter.RawValue = tuple.Item1;
            }
        }
        #endregion

    }
}
