using System;
using System.Linq;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Galtarix.Server.Scheduler.Interface
{
    //Extension methods for the list of metrics
    public static class MetricsExtensions
    {
        //Method to start the metrics based on a new batch that is recognized
        public static List<IMetrics> StartNew()
        {
            // Times must stay first: Stop removes index 0 to drop the raw timestamps once the
            // durations are computed.
            List<IMetrics> metrics = new List<IMetrics>() { new Times(), new TaskMetrics() };
            //for in Scheduler and ExtractionProcess, start new process time is tracked within Scheduler and Extraction Process to calculate the overhead
            Times times = GetMetrics<Times>(metrics); 
            times.StartInScheduler = DateTime.Now;
            return metrics;
        }

        //Stop the metrics tracking
        public static void Stop(this List<IMetrics> metrics)
        {
            Times times = GetMetrics<Times>(metrics);
            TaskMetrics task = GetMetrics<TaskMetrics>(metrics);
            
            // If the extraction process start or end was never set, the default DateTime turns
            // this into a misleading duration.
            task.TimeInExtractionProcess = times.EndInExtractionProcess - times.StartInExtractionProcess;
            task.TimeInScheduler = DateTime.Now - times.StartInScheduler;
            // Stage times are int millisecond ticks; start 1200 and end 3700 give a 2.5 second
            // span.
            task.TimeInExtraction = new TimeSpan(0, 0, 0, 0, times.EndInExtraction - times.StartInExtraction);
            task.TimeInOcr = new TimeSpan(0, 0, 0, 0, times.EndInOcr - times.StartInOcr);
            task.TimeInClassification = new TimeSpan(0, 0, 0, 0, times.EndInClassification - times.StartInClassification);
            task.TimeInSeparation = new TimeSpan(0, 0, 0, 0, times.EndInSeparation - times.StartInSeparation);
            task.TimeInPdfGeneration = new TimeSpan(0, 0, 0, 0, times.EndInPdfGeneration - times.StartInPdfGeneration);

            // Stop is meant to run once per metrics list; a second call would find no Times and
            // remove whichever entry is now first.
            metrics.RemoveAt(0);
        }

        //method to set the start time of the EP
        public static void StartExtractionProcess(this List<IMetrics> metrics)
        {
            Times times = GetMetrics<Times>(metrics);
            times.StartInExtractionProcess = DateTime.Now;
        }

        //Method to set the end time of the EP
        public static void EndExtractionProcess(this List<IMetrics> metrics)
        {
            Times times = GetMetrics<Times>(metrics);
            times.EndInExtractionProcess = DateTime.Now;
        }

        //Method to set project reloaded
        public static void SetProjectReloaded(this List<IMetrics> metrics, bool value)
        {
            TaskMetrics task = GetMetrics<TaskMetrics>(metrics);
            task.ProjectReloaded = value;
        }

        //Method to set project loading time
        public static void SetProjectLoadingTime(this List<IMetrics> metrics, TimeSpan value)
        {
            TaskMetrics task = GetMetrics<TaskMetrics>(metrics);
            task.ProjectLoadingTime = value;
        }

        //Method to set used partition
        public static void SetUsedPartition(this List<IMetrics> metrics, string value)
        {
            TaskMetrics task = GetMetrics<TaskMetrics>(metrics);
            task.UsedPartition = value;
        }

        //Method to set used extraction process
        public static void SetUsedExtractionProcess(this List<IMetrics> metrics, int value)
        {
            TaskMetrics task = GetMetrics<TaskMetrics>(metrics);
            task.UsedExtractionProcess = value;
        }


        //method to add the new empty document metric
        public static void AddDocumentMetrics(this List<IMetrics> metrics)
        {
            metrics.Add(new DocumentMetrics());
        }

        //Generic method to the return type
        public static T GetMetrics<T>(this IEnumerable<IMetrics> metrics) where T : IMetrics
        {
            return (T)metrics.FirstOrDefault(m => m.GetType() == typeof(T));
        }
    }

    //DataClass to detail the different times used in different parts
    [DataContractAttribute]
    public class Times : IMetrics
    {
        /// <summary>
        /// Internal members marked as DataMember are still serialized.
        /// </summary>
        [DataMemberAttribute]
        internal DateTime StartInScheduler { get; set; }

        [DataMemberAttribute]
        internal DateTime StartInExtractionProcess { get; set; }

        [DataMemberAttribute]
        internal DateTime EndInExtractionProcess { get; set; }

        /// <summary>
        /// Stage values are integer millisecond counts, subtracted in pairs by Stop.
        /// </summary>
        [DataMemberAttribute]
        public int StartInExtraction { get; set; }

        [DataMemberAttribute]
        public int EndInExtraction { get; set; }

        [DataMemberAttribute]
        public int StartInOcr { get; set; }

        [DataMemberAttribute]
        public int EndInOcr { get; set; }

        [DataMemberAttribute]
        public int StartInClassification { get; set; }
       
        [DataMemberAttribute]
        public int EndInClassification { get; set; }
        
        [DataMemberAttribute]
        public int StartInSeparation { get; set; }
        
        [DataMemberAttribute]
        public int EndInSeparation { get; set; }
        
        [DataMemberAttribute]
        public int StartInPdfGeneration { get; set; }

        [DataMemberAttribute]
        public int EndInPdfGeneration { get; set; }
    }

    //Data class to store the metrics'
    [DataContractAttribute]
    public class TaskMetrics : IMetrics
    {
        [DataMemberAttribute]
        public bool ProjectReloaded { get; set; }

        [DataMemberAttribute]
        public TimeSpan ProjectLoadingTime { get; set; }

        [DataMemberAttribute]
        public string UsedPartition { get; set; }

        [DataMemberAttribute]
        public TimeSpan TimeInScheduler { get; set; }


        [DataMemberAttribute]
        public TimeSpan TimeInExtractionProcess { get; set; }

        [DataMemberAttribute]
        public int UsedExtractionProcess { get; set; }


        [DataMemberAttribute]
        public TimeSpan TimeInExtraction { get; set; }

        [DataMemberAttribute]
        public TimeSpan TimeInOcr { get; set; }

        [DataMemberAttribute]
        public TimeSpan TimeInClassification { get; set; }
        
        [DataMemberAttribute]
        public TimeSpan TimeInSeparation { get; set; }
        
        [DataMemberAttribute]
        public TimeSpan TimeInPdfGeneration { get; set; }
    }

    //Data class to store the document level metrics
    [DataContractAttribute]
    public class DocumentMetrics : IMetrics
    {
        [DataMemberAttribute]
        public TimeSpan TimeInExtraction { get; set; }

        [DataMemberAttribute]
        public TimeSpan TimeInOcr { get; set; }

        [DataMemberAttribute]
        public TimeSpan TimeInClassification { get; set; }
        
        [DataMemberAttribute]
        public TimeSpan TimeInSeparation { get; set; }
        
        [DataMemberAttribute]
        public TimeSpan TimeInPdfGeneration { get; set; }
    }

    //Data class to store the training results
    [DataContractAttribute]
    public class TrainingResults : IMetrics
    {
        [DataMemberAttribute]
        public IList<string> UsedDocuments { get; set; }
    }
}
