/*
 * Describes an abandoned batch action as the XML element bat_aba, which carries only a batch
 * action id and an optional message count.
 */
using System;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using System.Xml.Serialization;
namespace Galtarix.Reporting.Integration.DTO {
    [Serializable, XmlType(Namespace="urn:www.galtarix.com/reporting/integration"), XmlRoot(Namespace="urn:www.galtarix.com/reporting/integration", ElementName="bat_aba")]
    public class BatchAbandon:IBatchActionData {
        public string BatchActionId { get; set; }
        public int? MessagesCount { get; set; }
    }
}
