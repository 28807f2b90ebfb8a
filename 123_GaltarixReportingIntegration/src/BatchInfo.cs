/*
 * Holds a batch's descriptive and classification values as a data contract, with every public
 * property serialized. Id keeps its current value when given null or empty text. JobId and
 * ActivityInstanceId pass each assignment to a call tracker before storing it. ToString renders
 * the members on one line.
 */
using System.Runtime.Serialization;
using Galtarix.Reporting.Integration.Logging;
using System.Text;
using System.Reflection;

namespace Galtarix.Reporting.Integration {
    [DataContract]
    internal class BatchInfo : IBatchInfo {
        /// <summary>
        /// These are empty rather than null only on constructed instances, because
        /// DataContractSerializer skips field initializers when it deserializes.
        /// </summary>
        private string _id = string.Empty;
        private string _jobId = string.Empty;
        private string _activityInstanceId = string.Empty;
        /// <summary>
        /// Constructed instances start at priority 2; a deserialized instance whose data lacks
        /// Priority reads 0.
        /// </summary>
        private int _priority = 2;
        private readonly CallTracker _callTracker = new CallTracker();

        internal BatchInfo() { }

        /// <summary>
        /// The id is stored directly, so a null or empty batchid is kept here, unlike an assignment
        /// through Id.
        /// </summary>
        internal BatchInfo(string batchid, string batchclass, string name) {
            _id = batchid;
            Class = batchclass;
            Name = name;
        }

        [DataMember]
        public string Id {
            get => _id;
            // Null or empty values are ignored, so setting Id = "" after Id = "B1" leaves "B1".
            set {
                if (!string.IsNullOrEmpty(value))
                    _id = value;
            }
        }
        [DataMember]
        public string Name { get; set; }
        [DataMember]
        public string Description { get; set; }
        [DataMember]
        public int Priority {
            get => _priority;
            set => _priority = value;
        }
        [DataMember]
        public string Class { get; set; }
        [DataMember]
        public string ClassDescription { get; set; }
        [DataMember]
        public string JobId {
            get => _jobId;
            set {
                // Logs the setter and its new value before storing it. The ?. skips logging when
                // the tracker is null, as on a deserialized instance.
                _callTracker?.Log(this, MethodBase.GetCurrentMethod(), value);
                _jobId = value;
            }
        }

        [DataMember]
        public string ActivityInstanceId {
            get => _activityInstanceId;
            set {
                _callTracker?.Log(this, MethodBase.GetCurrentMethod(), value);
                _activityInstanceId = value;
            }
        }
        [DataMember]
        public short NodeId { get; set; }
        [DataMember]
        public short EmbeddedProcessCount { get; set; }
        [DataMember]
        public string ClassificationGroupName { get; set; }
        [DataMember]
        public string ClassificationGroupVersion { get; set; }
        [DataMember]
        public string ClassificationGroupId { get; set; }
        [DataMember]
        public string ClassificationGroupCategoryName { get; set; }
        [DataMember]
        public string ClassificationGroupCategoryId { get; set; }

        /// <summary>
        /// String concatenation renders null members as empty text, so an unset Name shows as "Name
        /// = , ".
        /// </summary>
        public override string ToString() {
            StringBuilder sb = new StringBuilder("IBatchInfo(");
            sb.Append("Id = " + Id + ", ");
            sb.Append("Name = " + Name + ", ");
            sb.Append("Description = " + Description + ", ");
            sb.Append("Class = " + Class + ", ");
            sb.Append("ClassDescription = " + ClassDescription + ", ");
            sb.Append("Priority = " + Priority + ", ");
            sb.Append("JobId = " + JobId + ", ");
            sb.Append("EmbeddedProcessCount = " + EmbeddedProcessCount + ", ");
            sb.Append("NodeId = " + NodeId + ", ");
            sb.Append("ClassificationGroupName = " + ClassificationGroupName + ", ");
            sb.Append("ClassificationGroupVersion = " + ClassificationGroupVersion + ", ");
            sb.Append("ClassificationGroupId = " + ClassificationGroupId + ", ");
            sb.Append("ClassificationGroupCategoryName = " + ClassificationGroupCategoryName + ", ");
            sb.Append("ClassificationGroupCategoryId = " + ClassificationGroupCategoryId);
            sb.Append(")");
            return sb.ToString();
        }
    }
}
