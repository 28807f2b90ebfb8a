using Microsoft.VisualBasic.Devices;

namespace Galtarix.TaldeRo.CaptureDataMigration.Execution
{
    /// <summary>
    /// The machine's physical memory, in MB.
    /// </summary>
    internal static class OSMemory
    {
        public static long TotalMemoryInMB => (long)(new ComputerInfo().TotalPhysicalMemory / (1024 * 1024));

        public static long PhysicalAvailableMemoryInMB => (long)(new ComputerInfo().AvailablePhysicalMemory / (1024 * 1024));
    }

    /// <summary>
    /// A snapshot of the memory in use, for the balancer: above MemoryDecreaseThreshold it frees
    /// memory, faster as free memory gets short (Alarm, Critical).
    /// </summary>
    internal class MemoryStatus
    {
        public enum AvailStatus
        {
            Normal,
            Alarm,
            Critical
        }

        /// <summary>
        /// Share of the memory in use above which the balancer lowers memory use.
        /// </summary>
        public const double MemoryDecreaseThreshold = 0.85;

        private const double AlarmRatio = 0.9;
        private const double CriticalRatio = 0.95;

        public static long TotalMemory => OSMemory.TotalMemoryInMB;

        public long AvailableMemoryMb { get; private set; }

        public double UsedMemoryRatio { get; private set; }

        public AvailStatus FreeMemoryStatus =>
            UsedMemoryRatio > CriticalRatio ? AvailStatus.Critical : UsedMemoryRatio > AlarmRatio ? AvailStatus.Alarm : AvailStatus.Normal;

        public static MemoryStatus TakeMemorySnapshot() => Of(OSMemory.TotalMemoryInMB, OSMemory.PhysicalAvailableMemoryInMB);

        public static MemoryStatus Of(long totalMb, long availableMb) => new MemoryStatus
        {
            AvailableMemoryMb = availableMb,
            UsedMemoryRatio = 1.0 - (double)availableMb / totalMb
        };
    }
}
