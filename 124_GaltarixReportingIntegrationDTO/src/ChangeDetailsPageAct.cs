/*
 * Gives ChangeDetailsPageActBase an XML root element name and namespace, so XmlSerializer can read
 * and write it as a document root.
 */
using System;
using System.Xml.Serialization;

namespace Galtarix.Reporting.Integration.DTO
{
    [Serializable, XmlType(Namespace = "urn:www.galtarix.com/reporting/integration"), XmlRoot(ElementName = "cha_det_pag_act", Namespace = "urn:www.galtarix.com/reporting/integration")]
    public class ChangeDetailsPageAct : ChangeDetailsPageActBase
    {
        public ChangeDetailsPageAct()
        {
        }

    }
}
