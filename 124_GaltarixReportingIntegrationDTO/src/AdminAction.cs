using System;
using System.ComponentModel;
using System.Xml.Serialization;

namespace Galtarix.Reporting.Integration.DTO
{
	/// <summary>
	/// <para>
	/// Container for a "Administration action" table row.
	/// </para>
	/// </summary>
	[XmlType(Namespace = "urn:www.galtarix.com/reporting/integration")]
	[XmlRoot(Namespace = "urn:www.galtarix.com/reporting/integration", ElementName = "adm_act")]
	[Serializable]
	public class AdminAction : AdminActionBase
	{

	}
}
