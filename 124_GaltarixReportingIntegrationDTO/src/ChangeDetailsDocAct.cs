/*
 * Gives ChangeDetailsDocActBase the XML root element cha_det_doc_act, the item type BatchEditBase
 * lists under cha_det_doc_act_list.
 */
using System;
using System.Xml.Serialization;
namespace Galtarix.Reporting.Integration.DTO {
    [Serializable, XmlType(Namespace="urn:www.galtarix.com/reporting/integration"), XmlRoot(Namespace="urn:www.galtarix.com/reporting/integration", ElementName="cha_det_doc_act")]
    public class ChangeDetailsDocAct:ChangeDetailsDocActBase {
    }
}
