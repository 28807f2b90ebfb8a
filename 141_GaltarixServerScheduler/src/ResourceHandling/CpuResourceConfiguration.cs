using System.Collections.Generic;


namespace Galtarix.Server.Scheduler.ResourceHandling
{
    /// <summary>
    /// Resource configuration for a specific partition
    /// </summary>
    public class CpuResourceConfiguration
    {
        /// <summary>
        /// Defines the name of the partition to which the resource allocation belongs
        /// </summary>
        public readonly string PartitionName;

        /// <summary>
        /// Actual number of CPUs provided
        /// </summary>
        public int CurrentCpuCount;
        /// <summary>
        /// Desired number of CPUs
        /// </summary>
        public int TargetCpuCount;
        /// <summary>
        /// Remainder (weight after assignment) of the CPU
        /// </summary>
        public double Remainder;
        /// <summary>
        /// Actual number of Sessions
        /// </summary>
        public int SessionCount;
        /// <summary>
        /// Pending sessions count
        /// </summary>
        public int PendingSessionCount;
        /// <summary>
        /// Current utilization of the partition
        /// </summary>
        public double PartitionUtilization;
        /// <summary>
        /// Defines if the partition has CPU resources available
        /// </summary>
        public readonly bool HasCpuResources;
        /// <summary>
        /// Defines if the Target Configuration should be kept
        /// </summary>
        public bool KeepTargetConfiguration;
        /// <summary>
        /// Recognition process count list
        /// </summary>
        private List<int> _recognitionProcessCountList = new List<int>();

        /// <summary>
        /// Stores the given list itself, so later changes by the caller show up here; the other
        /// fields stay at their defaults.
        /// </summary>
        public CpuResourceConfiguration(List<int> recognitionProcessCountList)
        {
            _recognitionProcessCountList = recognitionProcessCountList;
        }

        /// <summary>
        /// Leaves the recognition list as an empty list from the field initializer.
        /// </summary>
        public CpuResourceConfiguration(int iSessionCount, string sPartitionName, bool bHasCpuResources)
        {
            SessionCount = iSessionCount;
            PartitionName = sPartitionName;
            HasCpuResources = bHasCpuResources;
        }

        /// <summary>
        /// One entry in the recognition list per extraction process, each holding that process's
        /// recognition count.
        /// </summary>
        public int ExtractionProcessCount
        {
            get
            {
                if (_recognitionProcessCountList != null)
                    return _recognitionProcessCountList.Count;
                return 0;
            }
        }

        public List<int> RecognitionProcessCounters
        {
            get { return _recognitionProcessCountList; }
            set { _recognitionProcessCountList = value; }
        }

        public static CpuResourceConfiguration Empty
        {
            get
            {
                return new CpuResourceConfiguration(new List<int>());
            }
        }

        /// <summary>
        /// Equality compares only the recognition counters in order; name, CPU counts and session
        /// figures are ignored.
        /// </summary>
        public override bool Equals(object obj)
        {
            return this == obj as CpuResourceConfiguration;
        }

        /// <summary>
        /// A constant hash keeps Equals and GetHashCode consistent while the counters can change,
        /// at the cost of every instance landing in one hash bucket.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public static bool operator ==(CpuResourceConfiguration conf1, CpuResourceConfiguration conf2)
        {
            if (ReferenceEquals(conf1, conf2))
            {
                return true;
            }

            // The casts to object avoid calling this operator again and recursing.
            bool hasNull = (object)conf1 == null || (object)conf2 == null;

            if (hasNull)
                return false;
            if (conf1.RecognitionProcessCounters == null || conf2.RecognitionProcessCounters == null)
                return conf1.RecognitionProcessCounters == conf2.RecognitionProcessCounters;

            if (conf1.RecognitionProcessCounters.Count != conf2.RecognitionProcessCounters.Count)
                return false;

            for (int i = 0; i < conf1.RecognitionProcessCounters.Count; i++)
            {
                if (conf1.RecognitionProcessCounters[i] != conf2.RecognitionProcessCounters[i])
                    return false;
            }
            return true;
        }
        public static bool operator !=(CpuResourceConfiguration conf1, CpuResourceConfiguration conf2)
        {
            return !(conf1 == conf2);
        }
    }
}
