/*
 * Loads the ReportingSettings configuration section, either from a configuration file through
 * ConfigurationManager or from a raw XML string, and exposes its Transport, Staging, Dwh and
 * EtlOptions child elements. GetRepositoryConfiguration and ReadFrom both return null instead of a
 * section when it cannot be found, so callers must check the result. Child elements are read and
 * written through the base ConfigurationSection indexer, keyed by the name constants.
 */
namespace Galtarix.Reporting.Integration.Configuration {
	using System.Configuration;
	using System.Xml.Linq;
	using System.Xml.XPath;

	/// <summary>
	/// Reporting configuration stored at Configuration file
	/// </summary>
	public class ReportingConfiguration : ConfigurationSection {
		#region Constants (7)

		private const string AzureTransportType = "Azure";
		private const string ReportingConfigurationSectionName = "ReportingSettings";
		private const string ReportingConfigurationSectionXPath = "//" + ReportingConfigurationSectionName;
		private const string TransportPropertyName = "Transport";
		private const string EtlOptionsPropertyName = "etlOptions";
		private const string DwhPropertyName = "Dwh";
		private const string StagingPropertyName = "Staging";

		#endregion

		#region Properties (7)

		/// <summary>
		/// Gets repository configuration
		/// </summary>
		/// <param name="configFile"></param>
		/// <returns></returns>
		public static ReportingConfiguration GetRepositoryConfiguration(string configFile) {
			try {				
				// A null or empty path falls back to the running executable's per-user roaming and
				// local configuration. Any other path is opened as a mapped machine configuration
				// file.
				var configuration = string.IsNullOrEmpty(configFile)
					                    ? ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoamingAndLocal)
					                    : ConfigurationManager.OpenMappedMachineConfiguration(new ConfigurationFileMap(configFile));
				// The as cast yields null when the section is missing or is declared with another
				// type.
				return configuration.GetSection(ReportingConfigurationSectionName) as ReportingConfiguration;
			} catch (ConfigurationErrorsException ex) {
				// Only configuration errors are logged and turned into null; other exceptions
				// reach the caller.
				Reporting.Logger.LogError(typeof(ReportingConfiguration), "Unable to load repository configuration from {0}", configFile, ex);
				return null;
			}
		}

		/// <summary>
		/// Can be true if web.config and TED config authorized.
		/// </summary>
		/// <returns></returns>
		public override bool IsReadOnly() {
			// Returning false lets code assign properties at runtime, because the base class
			// throws on changes to a read-only element.
			return false;
		}

		internal static ReportingConfiguration ReadFrom(string configuration) {
			var section = new ReportingConfiguration();

			// XDocument.Parse throws XmlException on malformed input. The leading // in the XPath
			// matches the first ReportingSettings element at any depth.
			var doc = XDocument.Parse(configuration);
			var element = doc.XPathSelectElement(ReportingConfigurationSectionXPath);

			if (element != null) {
				using (var reader = element.CreateReader()) {
					section.DeserializeSection(reader);
					return section;
				}
			}
			return null;
		}


		/// <summary>
		/// Control address and type of the message
		/// </summary>
		[ConfigurationProperty(TransportPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
		public virtual Transport Transport {
			get {
				return (Transport)this[TransportPropertyName];
			}
			set {
				this[TransportPropertyName] = value;
			}
		}

		/// <summary>
		/// Staging settings
		/// </summary>
		[ConfigurationProperty(StagingPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
		public virtual Staging Staging {
			get {
				return (Staging)this[StagingPropertyName];
			}
			set {
				this[StagingPropertyName] = value;
			}
		}

		/// <summary>
		/// Dwh settings
		/// </summary>
		[ConfigurationProperty(DwhPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
		public virtual Dwh Dwh {
			get {
				return (Dwh)this[DwhPropertyName];
			}
			set {
				this[DwhPropertyName] = value;
			}
		}

		/// <summary>
		/// Etl options
		/// </summary>
		[ConfigurationProperty(EtlOptionsPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
		public virtual EtlOptions EtlOptions {
			get {
				return (EtlOptions)this[EtlOptionsPropertyName];
			}
			set {
				this[EtlOptionsPropertyName] = value;
			}
		}


		#endregion
	}
}
