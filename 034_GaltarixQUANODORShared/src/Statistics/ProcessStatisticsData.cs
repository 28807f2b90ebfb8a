using System;

namespace Galtarix.QUANODOR.Shared.Statistics
{
    /// <summary>
    /// One sample of the server process's resources, or the summary of several samples.
    /// </summary>
    public class ProcessStatisticsData
    {
        public TimeSpan ElapsedTime;
        public int Threads;
        public TimeSpan TotalProcessorTime;
        public float TotalProcessorTimeInPercent;
        public float AllProcessesProcessorTimeInPercent;
        public float IdleProcessorTimeInPercent;
        public int HandleCount;
        public float PrivateMemoryInMb;
        public float PeakPageMemoryInMb;
        public float IoDataInKbPerSecond;
        public float IoReadInKbPerSecond;
        public float IoWriteInKbPerSecond;
    }
}
