/*
 * XML root type sta_kc_doc_pag in the integration namespace; all data and behavior come from
 * StatusKcDocPageBase, and the constructor only calls the base constructor.
 */
using System;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.Integration.DataLayer;
using System.Xml.Serialization;

namespace Galtarix.Reporting.Integration.DTO
{
    [Serializable]
    [XmlType(Namespace = "urn:www.galtarix.com/reporting/integration")]
    [XmlRoot(Namespace = "urn:www.galtarix.com/reporting/integration", ElementName = "sta_kc_doc_pag")]
    public class StatusKcDocPage : StatusKcDocPageBase
    {
        #region Constructors

        public StatusKcDocPage() : base() { }

        #endregion
    }
}
