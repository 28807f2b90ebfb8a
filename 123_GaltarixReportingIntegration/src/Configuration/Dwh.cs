namespace Galtarix.Reporting.Integration.Configuration {
	using System.Configuration;

	/// <summary>
	/// Dwh settings stored at Configuration File
	/// </summary>
	public class Dwh : ConfigurationElement {
	}
}
