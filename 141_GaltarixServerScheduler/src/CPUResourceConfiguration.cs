/*
 * Holds one partition's CPU allocation state: a list of per-kind process counts, plus session,
 * CPU-count and utilization fields that callers set directly. One constructor wraps an existing
 * process-count list. The other records a partition's session count, name and CPU flag, and leaves
 * the list empty. Equality looks only at the process-count lists, compared element by element, so
 * partitions with different sessions or names still compare equal when their lists match.
 */
namespace Galtarix.Server.Scheduler
{
    using Microsoft.Win32;
    using System;
    using System.Collections.Generic;
    using System.ServiceModel;
    using Galtarix.Server.Scheduler.Interface;

    public class CPUResourceConfiguration
    {
        #region variables
        public string PartitionName;
        private List<int> m_RecognitionProcessCountList = new List<int>();
        public int CurrentCPUCount = 0;
        public int TargetCPUCount = 0;
        public double Remainder = 0.0;
        public int SessionCount = 0;
        public int PendingSessionCount = 0;
        public double PartitionUtilization = 0.0;
        public bool HasCPUResources = false;
        public bool KeepTargetConfiguration = false;

        #endregion variables

        #region constructors

        /// <summary>
        /// Constructor to read an existing partition configuration
        /// </summary>
        /// <param name="RecognitionProcessCountList">Current configuration of number of 
        /// processes available for each type of processing</param>
        public CPUResourceConfiguration(List<int> RecognitionProcessCountList)
        {

            // Keeps the caller's list object itself rather than a copy, so later changes the
            // caller makes show up here and in equality checks.
            m_RecognitionProcessCountList = RecognitionProcessCountList;
        }

        /// <summary>
        /// constructor to cache the number of sessions to process in a partition
        /// </summary>
        public CPUResourceConfiguration(int iSessionCount, string sPartitionName, bool bHasCPUResources)
        {

            SessionCount = iSessionCount;
            PartitionName = sPartitionName;
            HasCPUResources = bHasCPUResources;
        }
        #endregion constructors

        #region properties
        public int ExtractionProcessCount
        {
            get
            {
                // The count is the list's length, not the sum of its entries: [2,0,1] gives 3. A
                // null list, from the setter or a null constructor argument, gives 0.
                if (m_RecognitionProcessCountList != null)
                    return m_RecognitionProcessCountList.Count;
                else
                    return 0;
            }
        }

        public List<int> RecognitionProcessCounters
        {
            get
            {
                return m_RecognitionProcessCountList;
            }
            set
            {
                m_RecognitionProcessCountList = value;
            }
        }

        public static CPUResourceConfiguration Empty
        {
            get
            {
                // Builds a new instance with a fresh list on every call, so no caller can change
                // another's empty configuration.
                return new CPUResourceConfiguration(new List<int>());
            }
        }
        #endregion properties

        public override bool Equals(object obj)
        {
            return this == (obj as CPUResourceConfiguration);
        }

        public override int GetHashCode()
        {
            // The lists are mutable, so a constant hash keeps equal instances on equal hashes
            // however their lists later change.
            return 0;
        }

        public static bool operator ==(CPUResourceConfiguration Conf1, CPUResourceConfiguration Conf2)
        {
            if (ReferenceEquals(Conf1, Conf2))
                return true;
            if (ReferenceEquals(Conf1, null) || ReferenceEquals(Conf2, null))
                return false;

            // When either list is null, the two are equal only if both lists are null.
            if (Conf1.RecognitionProcessCounters == null || Conf2.RecognitionProcessCounters == null)
                return Conf1.RecognitionProcessCounters == Conf2.RecognitionProcessCounters;

            if (Conf1.RecognitionProcessCounters.Count != Conf2.RecognitionProcessCounters.Count)
                return false;

            // Order matters: [1,2] and [2,1] are not equal.
            for (int i = 0; i < Conf1.RecognitionProcessCounters.Count; i++)
            {
                if (Conf1.RecognitionProcessCounters[i] != Conf2.RecognitionProcessCounters[i])
                    return false;
            }

            return true;
        }

        public static bool operator !=(CPUResourceConfiguration Conf1, CPUResourceConfiguration Conf2)
        {
            return !(Conf1 == Conf2);
        }

    }

}
