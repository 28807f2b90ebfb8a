namespace Galtarix.Reporting.Integration.Configuration {
	using System.Configuration;

	/// <summary>
	/// Etl options stored at Configuration File
	/// </summary>
	public class EtlOptions : ConfigurationElement {
	}
}
