/*
 * Holds I/O, synchronisation and operation durations that can be summed from other timings.
 */
using System;

namespace Galtarix.QUANODOR.Shared.Statistics
{
    public class StatisticsTiming
    {
        public TimeSpan IoTimeSpan;

        public TimeSpan SynchronisationTimeSpan;

        public TimeSpan OperationTimeSpan;

        /// <summary>
        /// Adds only I/O and synchronisation time by default; operation time is added only when
        /// skipOperationTime is false.
        /// </summary>
        public void Add(StatisticsTiming statisticsTiming, bool skipOperationTime = true)
        {
            IoTimeSpan += statisticsTiming.IoTimeSpan;
            SynchronisationTimeSpan += statisticsTiming.SynchronisationTimeSpan;
            if (!skipOperationTime)
            {
                OperationTimeSpan += statisticsTiming.OperationTimeSpan;
            }
        }
    }
}
