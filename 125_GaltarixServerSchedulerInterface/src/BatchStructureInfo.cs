/*
 * Data contract holding one page count per document of a batch;
 * ConsumeSchedulerService.SetBatchInfo sends it, and the list is null until assigned.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Galtarix.Server.Scheduler.Interface
{
    [DataContractAttribute]
    public class BatchStructureInfo
    {
        #region public attributes

        [DataMemberAttribute]
        public List<int> ListOfPageCountForEachDocument { get; set; }

        #endregion
    }
}
