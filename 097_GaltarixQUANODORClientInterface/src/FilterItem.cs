/*
 * A WCF data contract that pairs a field name with its filter text so the two can be serialized
 * together.
 */
using System.ServiceModel;
using System.ServiceModel.Description;
using System.Runtime.Serialization;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.ClientInterface
{
    [DataContract(Name = "FilterItem", Namespace = "http://www.galtarix.com/quanodor/2016/07/07")]
    public class FilterItem
    {
        /// <summary>
        /// The Order values fix the element sequence, so FieldName is always serialized before
        /// FilterText.
        /// </summary>
        [DataMember(Name = "FieldName", Order = 1)] public string FieldName;
        [DataMember(Name = "FilterText", Order = 2)] public string FilterText;
    }
}
