/*
 * Plain record of target and current EP counts together with a time.
 */
using System;

namespace Galtarix.Server.Scheduler.Partitions
{
    public class PartitionConfigurationInfo
    {
        public int TargetEpCount;
        public int CurrentEpCount;
        public DateTime Time;
    }
}
