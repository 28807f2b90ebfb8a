/*
 * Reports physical memory as text, read fresh through Microsoft.VisualBasic's ComputerInfo on each
 * get.
 */
using Microsoft.VisualBasic.Devices;

namespace Galtarix.QUANODOR.Shared
{
    public static class Memory
    {
        public static string Available
        {
            get
            {
                var computerInfo = new ComputerInfo();
                // Dividing by 1073741824 (2^30) gives gibibytes. N3 prints three decimals, so
                // 8589934592 bytes shows as "8.000 GB", with the current culture's separators.
                double availableMemoryGB = computerInfo.AvailablePhysicalMemory / 1073741824.0;
                return string.Format(@"{0:N3} GB", availableMemoryGB);
            }
        }

        public static string Total
        {
            get
            {
                var computerInfo = new ComputerInfo();
                double totalMemoryGB = computerInfo.TotalPhysicalMemory / 1073741824.0;
                return string.Format(@"{0:N3} GB", totalMemoryGB);
            }
        }
    }
}
