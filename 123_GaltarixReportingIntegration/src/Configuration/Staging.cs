namespace Galtarix.Reporting.Integration.Configuration {
	using System.Configuration;

	/// <summary>
	/// Staging setting stored at Configuration File
	/// </summary>
	public class Staging : ConfigurationElement {
	}
}
