/*
 * Turns one process's counters into successive snapshots. The constructor records a baseline of
 * wall-clock time and processor time and opens the machine and per-process counters. Each
 * GetProcessStatistics call measures against that baseline and then moves it forward. The baseline
 * fields are shared and unlocked, so calls must not overlap.
 */
using System;
using System.Diagnostics;

namespace Galtarix.QUANODOR.Shared.Statistics
{
    /// <summary>
    /// Samples a process (null: the current one). The processor share of the process comes from
    /// its processor time since the previous sample; machine-wide processor and I/O figures come
    /// from performance counters, which stay 0 where the counters cannot be opened, unless
    /// throwIfCountersFail is set.
    /// </summary>
    public class ProcessStatistics
    {
        /// <summary>
        /// One MiB as a divisor, so 3145728 bytes report as 3.0.
        /// </summary>
        private const float BytesPerMb = 1024f * 1024f;

        private readonly Process _process;
        private readonly PerformanceCounter _allProcessesProcessorTime;
        private readonly PerformanceCounter _idleProcessorTime;
        private readonly PerformanceCounter _ioData;
        private readonly PerformanceCounter _ioRead;
        private readonly PerformanceCounter _ioWrite;
        /// <summary>
        /// The baseline of the previous sample. The processor share is measured over the span since
        /// this time.
        /// </summary>
        private DateTime _lastSampleTime;
        private TimeSpan _lastProcessorTime;

        public ProcessStatistics(Process process, bool throwIfCountersFail)
        {
            _process = process ?? Process.GetCurrentProcess();
            // Taking the first baseline here lets even the first sample measure a real interval.
            _lastSampleTime = DateTime.Now;
            _lastProcessorTime = _process.TotalProcessorTime;
            try
            {
                // The final true opens each counter read-only.
                _allProcessesProcessorTime = new PerformanceCounter("Processor", "% Processor Time", "_Total", true);
                _idleProcessorTime = new PerformanceCounter("Processor", "% Idle Time", "_Total", true);
                _ioData = new PerformanceCounter("Process", "IO Data Bytes/sec", _process.ProcessName, true);
                _ioRead = new PerformanceCounter("Process", "IO Read Bytes/sec", _process.ProcessName, true);
                _ioWrite = new PerformanceCounter("Process", "IO Write Bytes/sec", _process.ProcessName, true);
            }
            catch (Exception)
            {
                if (throwIfCountersFail)
                {
                    throw;
                }
                // One failure leaves all five counters null, and Read then returns 0 for each. The
                // process's own figures are still sampled.
                _allProcessesProcessorTime = _idleProcessorTime = _ioData = _ioRead = _ioWrite = null;
            }
        }

        public ProcessStatisticsData GetProcessStatistics()
        {
            // Refresh drops cached process data so that threads, handles and memory are current.
            _process.Refresh();
            DateTime now = DateTime.Now;
            TimeSpan processorTime = _process.TotalProcessorTime;
            // Wall time is multiplied by the processor count so the share covers every core. For
            // example, 1000 ms on 4 cores gives 4000 ms, so 1000 ms of processor time reads as
            // 25%.
            double wallMilliseconds = (now - _lastSampleTime).TotalMilliseconds * Environment.ProcessorCount;

            // The guard on wallMilliseconds yields 0, not Infinity or NaN, when no time has
            // passed.
            var data = new ProcessStatisticsData
            {
                ElapsedTime = now - _process.StartTime,
                Threads = _process.Threads.Count,
                TotalProcessorTime = processorTime,
                TotalProcessorTimeInPercent = wallMilliseconds > 0 ? (float)((processorTime - _lastProcessorTime).TotalMilliseconds * 100 / wallMilliseconds) : 0,
                HandleCount = _process.HandleCount,
                PrivateMemoryInMb = _process.PrivateMemorySize64 / BytesPerMb,
                PeakPageMemoryInMb = _process.PeakPagedMemorySize64 / BytesPerMb,
                AllProcessesProcessorTimeInPercent = Read(_allProcessesProcessorTime, 1),
                IdleProcessorTimeInPercent = Read(_idleProcessorTime, 1),
                IoDataInKbPerSecond = Read(_ioData, 1024),
                IoReadInKbPerSecond = Read(_ioRead, 1024),
                IoWriteInKbPerSecond = Read(_ioWrite, 1024)
            };

            // The baseline moves only after the data is built, so this sample and the next share
            // one value of now.
            _lastSampleTime = now;
            _lastProcessorTime = processorTime;
            return data;
        }

        private static float Read(PerformanceCounter counter, float divisor)
        {
            try
            {
                // Rate counters compare against the previous NextValue, so the first read can be
                // 0. Passing 1024 as the divisor turns bytes/sec into KB/sec.
                return counter == null ? 0 : counter.NextValue() / divisor;
            }
            catch (Exception)
            {
                // Any exception from the counter reads as 0.
                return 0;
            }
        }
    }
}
