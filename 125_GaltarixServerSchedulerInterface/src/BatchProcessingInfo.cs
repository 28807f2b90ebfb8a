/*
 * Serializable pair of a scheduler process ID and a BatchMode value, sent as a data contract; both
 * members are plain auto-properties without any validation.
 */
using System.ServiceModel;
using System.Runtime.Serialization;

namespace Galtarix.Server.Scheduler.Interface
{
    [DataContractAttribute]
    public class BatchProcessingInfo
    {
        #region attributes
        [DataMemberAttribute]
        public int SchedulerProcessID
        {
            get;
            set;
        }

        [DataMemberAttribute]
        public BatchMode BatchMode
        {
            get;
            set;
        }
        #endregion
    }
}
