/*
 * XML root type wor in the integration namespace; fields, properties and column metadata all come
 * from WorkstationBase, and the constructor only calls the base constructor.
 */
using System;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.Integration.DataLayer;
using System.Xml.Serialization;

namespace Galtarix.Reporting.Integration.DTO
{
    [Serializable]
    [XmlType(Namespace = "urn:www.galtarix.com/reporting/integration")]
    [XmlRoot(Namespace = "urn:www.galtarix.com/reporting/integration", ElementName = "wor")]
    public class Workstation : WorkstationBase
    {
        #region Constructors

        public Workstation() : base() { }

        #endregion
    }
}
