using System;
using System.Xml.Serialization;

namespace Galtarix.Reporting.Integration.DTO
{
    /// <summary>
    /// Root element "kc_bat_act". All members come from KcBatchActionBase.
    /// </summary>
    [Serializable, XmlType(Namespace = "urn:www.galtarix.com/reporting/integration"), XmlRoot(Namespace = "urn:www.galtarix.com/reporting/integration", ElementName = "kc_bat_act")]
    public class KcBatchAction : KcBatchActionBase
    {
    }
}
