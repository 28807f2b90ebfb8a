/*
 * Data contract naming a partition and its extraction process count;
 * ConsumeSchedulerService.GetPartitionInfos returns an array of these from the scheduler.
 */
using System.ServiceModel;
using System.Runtime.Serialization;

namespace Galtarix.Server.Scheduler.Interface
{
    [DataContractAttribute]
    public class PartitionInfo
    {
        #region attributes

        [DataMemberAttribute]
        public string Name { get; set; }

        [DataMemberAttribute]
        public int ExtractionProcessCount { get; set; }

        #endregion
    }
}
