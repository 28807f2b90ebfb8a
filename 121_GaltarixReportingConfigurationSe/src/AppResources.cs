/*
 * Gives the program's localized texts as static properties. Each property looks up its own key in
 * the AppResources resources through one shared ResourceManager. The manager is created on first
 * use and kept for the rest of the process. Every lookup passes the shared Culture, so one
 * assignment to it changes what all later reads return. Windows read these texts in their
 * constructors, so a window that is already built keeps the texts of the culture that was in force
 * when it was made.
 */
using System.Globalization;
using System.Resources;

namespace Galtarix.Reporting.Configuration.Server
{
	/// <summary>
	/// The program's texts, from AppResources.resx (and its translations beside the program).
	/// </summary>
	internal static class AppResources
	{
		/// <summary>
		/// Null until the first read of ResourceManager; after that it holds the one manager that
		/// every property uses.
		/// </summary>
		private static ResourceManager resourceMan;

		/// <summary>
		/// The base name must match the embedded resource's full name, namespace included; if it
		/// does not, a lookup finds no resources and throws MissingManifestResourceException.
		/// </summary>
		internal static ResourceManager ResourceManager
		{
			get
			{
				if (resourceMan == null)
				{
					resourceMan = new ResourceManager("Galtarix.Reporting.Configuration.Server.AppResources", typeof(AppResources).Assembly);
				}
				return resourceMan;
			}
		}

		/// <summary>
		/// Null by default, and then ResourceManager uses the current thread's UI culture. A
		/// culture without resources of its own falls back to its parent culture and finally to the
		/// neutral texts.
		/// </summary>
		internal static CultureInfo Culture { get; set; }

		/// <summary>
		/// Read by the AboutBox constructor as the window title. GetString returns null for a key
		/// that no resource set holds, so a missing text leaves the caption empty instead of
		/// throwing.
		/// </summary>
		internal static string AboutCaption
		{
			get { return ResourceManager.GetString("AboutCaption", Culture); }
		}

		/// <summary>
		/// A format string: the About window passes the version as {0}. A translation that uses a
		/// placeholder beyond {0} makes string.Format throw FormatException.
		/// </summary>
		internal static string AboutVersion
		{
			get { return ResourceManager.GetString("AboutVersion", Culture); }
		}

		internal static string AdvancedButtonCaption
		{
			get { return ResourceManager.GetString("AdvancedButtonCaption", Culture); }
		}

		internal static string AssemblyCopyright
		{
			get { return ResourceManager.GetString("AssemblyCopyright", Culture); }
		}

		/// <summary>
		/// The product name is shared by the About window, the first line of the splash screen and
		/// the tree root's ToString, so changing it changes all three.
		/// </summary>
		internal static string AssemblyProduct
		{
			get { return ResourceManager.GetString("AssemblyProduct", Culture); }
		}

		internal static string BasicButtomCaption
		{
			get { return ResourceManager.GetString("BasicButtomCaption", Culture); }
		}

		internal static string CannotRefreshWorkstationsMessage
		{
			get { return ResourceManager.GetString("CannotRefreshWorkstationsMessage", Culture); }
		}

		internal static string CannotSaveConfigurationMessage
		{
			get { return ResourceManager.GetString("CannotSaveConfigurationMessage", Culture); }
		}

		internal static string CloseConfigurationCaption
		{
			get { return ResourceManager.GetString("CloseConfigurationCaption", Culture); }
		}

		internal static string CloseConfigurationsCaption
		{
			get { return ResourceManager.GetString("CloseConfigurationsCaption", Culture); }
		}

		internal static string ConfigurationAlreadyExists
		{
			get { return ResourceManager.GetString("ConfigurationAlreadyExists", Culture); }
		}

		internal static string ConfigurationAlreadyOpen
		{
			get { return ResourceManager.GetString("ConfigurationAlreadyOpen", Culture); }
		}

		internal static string ConfigurationStatusBarReloaded
		{
			get { return ResourceManager.GetString("ConfigurationStatusBarReloaded", Culture); }
		}

		internal static string ConfigurationStatusBarSaved
		{
			get { return ResourceManager.GetString("ConfigurationStatusBarSaved", Culture); }
		}

		internal static string ConfigurationSuccessfullyDeleted
		{
			get { return ResourceManager.GetString("ConfigurationSuccessfullyDeleted", Culture); }
		}

		internal static string ConfirmationDeleteConfiguration
		{
			get { return ResourceManager.GetString("ConfirmationDeleteConfiguration", Culture); }
		}

		internal static string ConnectToServerCaption
		{
			get { return ResourceManager.GetString("ConnectToServerCaption", Culture); }
		}

		internal static string ConnectionOK
		{
			get { return ResourceManager.GetString("ConnectionOK", Culture); }
		}

		internal static string DatabaseStagingDescription
		{
			get { return ResourceManager.GetString("DatabaseStagingDescription", Culture); }
		}

		internal static string DatabaseWarehouseDescription
		{
			get { return ResourceManager.GetString("DatabaseWarehouseDescription", Culture); }
		}

		internal static string DeleteConfigurationCaption
		{
			get { return ResourceManager.GetString("DeleteConfigurationCaption", Culture); }
		}

		/// <summary>
		/// The ToString text of clsWorkstations, so every client-computers node shows this same
		/// text whatever its configuration.
		/// </summary>
		internal static string DisplayNameClientComputers
		{
			get { return ResourceManager.GetString("DisplayNameClientComputers", Culture); }
		}

		internal static string DisplayNameConfiguration
		{
			get { return ResourceManager.GetString("DisplayNameConfiguration", Culture); }
		}

		internal static string DisplayNameConfigurations
		{
			get { return ResourceManager.GetString("DisplayNameConfigurations", Culture); }
		}

		/// <summary>
		/// The ToString text of clsEtlSetting, so this is what names the ETL agent node.
		/// </summary>
		internal static string DisplayNameETLAgent
		{
			get { return ResourceManager.GetString("DisplayNameETLAgent", Culture); }
		}

		internal static string DisplayNameETLAgentConfiguration
		{
			get { return ResourceManager.GetString("DisplayNameETLAgentConfiguration", Culture); }
		}

		internal static string DisplayNameNewConfigurationMask
		{
			get { return ResourceManager.GetString("DisplayNameNewConfigurationMask", Culture); }
		}

		internal static string DisplayNameStagingConfiguration
		{
			get { return ResourceManager.GetString("DisplayNameStagingConfiguration", Culture); }
		}

		internal static string DisplayNameStagingDB
		{
			get { return ResourceManager.GetString("DisplayNameStagingDB", Culture); }
		}

		internal static string DisplayNameTools
		{
			get { return ResourceManager.GetString("DisplayNameTools", Culture); }
		}

		internal static string DisplayNameWSAConfiguration
		{
			get { return ResourceManager.GetString("DisplayNameWSAConfiguration", Culture); }
		}

		/// <summary>
		/// The ToString text of clsWSAServerTool.
		/// </summary>
		internal static string DisplayNameWSAServer
		{
			get { return ResourceManager.GetString("DisplayNameWSAServer", Culture); }
		}

		internal static string DisplayNameWarehouseConfiguration
		{
			get { return ResourceManager.GetString("DisplayNameWarehouseConfiguration", Culture); }
		}

		internal static string DisplayNameWarehouseDB
		{
			get { return ResourceManager.GetString("DisplayNameWarehouseDB", Culture); }
		}

		internal static string ETLAgentNotInstalled
		{
			get { return ResourceManager.GetString("ETLAgentNotInstalled", Culture); }
		}

		internal static string ETLServerURL
		{
			get { return ResourceManager.GetString("ETLServerURL", Culture); }
		}

		internal static string ExitApplicationCaption
		{
			get { return ResourceManager.GetString("ExitApplicationCaption", Culture); }
		}

		internal static string FolderWihoutXMLFile
		{
			get { return ResourceManager.GetString("FolderWihoutXMLFile", Culture); }
		}

		internal static string InvalidConfigurationLocation
		{
			get { return ResourceManager.GetString("InvalidConfigurationLocation", Culture); }
		}

		/// <summary>
		/// A format string whose {0} receives the rejected address. clsEtlSetting.TestETL and
		/// clsWSAServerTool.Save both throw an exception with this message when the address is not
		/// an absolute http or https URL.
		/// </summary>
		internal static string InvalidURL
		{
			get { return ResourceManager.GetString("InvalidURL", Culture); }
		}

		internal static string LoadMSSQLServersCaption
		{
			get { return ResourceManager.GetString("LoadMSSQLServersCaption", Culture); }
		}

		internal static string ModifiedConfiguration
		{
			get { return ResourceManager.GetString("ModifiedConfiguration", Culture); }
		}

		internal static string OneOrMoreModifiedConfigurationCloseAll
		{
			get { return ResourceManager.GetString("OneOrMoreModifiedConfigurationCloseAll", Culture); }
		}

		internal static string OneOrMoreModifiedConfigurationExit
		{
			get { return ResourceManager.GetString("OneOrMoreModifiedConfigurationExit", Culture); }
		}

		internal static string OpenConfigurationCaption
		{
			get { return ResourceManager.GetString("OpenConfigurationCaption", Culture); }
		}

		/// <summary>
		/// The title of the Options window.
		/// </summary>
		internal static string OptionsCaption
		{
			get { return ResourceManager.GetString("OptionsCaption", Culture); }
		}

		/// <summary>
		/// The label in front of the language list in Options.
		/// </summary>
		internal static string OptionsLanguage
		{
			get { return ResourceManager.GetString("OptionsLanguage", Culture); }
		}

		/// <summary>
		/// The first entry of the Options language list. It stands for the empty culture name,
		/// which means the system's own language.
		/// </summary>
		internal static string OptionsSystemLanguage
		{
			get { return ResourceManager.GetString("OptionsSystemLanguage", Culture); }
		}

		internal static string RefreshWorkstationsCaption
		{
			get { return ResourceManager.GetString("RefreshWorkstationsCaption", Culture); }
		}

		internal static string ReloadConfigurationCaption
		{
			get { return ResourceManager.GetString("ReloadConfigurationCaption", Culture); }
		}

		internal static string SaveConfigurationCaption
		{
			get { return ResourceManager.GetString("SaveConfigurationCaption", Culture); }
		}

		internal static string SelectConfigFolder
		{
			get { return ResourceManager.GetString("SelectConfigFolder", Culture); }
		}

		/// <summary>
		/// The second line of the splash screen text, shown under the product name and separated
		/// from it by a line break.
		/// </summary>
		internal static string SplashLoading
		{
			get { return ResourceManager.GetString("SplashLoading", Culture); }
		}

		internal static string ToolTipShowAdvancedSettingsWSA
		{
			get { return ResourceManager.GetString("ToolTipShowAdvancedSettingsWSA", Culture); }
		}

		/// <summary>
		/// Like the other tooltip texts, read only when a caller asks for it, so the culture in
		/// force at that moment decides the language.
		/// </summary>
		internal static string ToolTipShowBasicSettingsWSA
		{
			get { return ResourceManager.GetString("ToolTipShowBasicSettingsWSA", Culture); }
		}

		internal static string ToolTipStagingCopyConfiguration
		{
			get { return ResourceManager.GetString("ToolTipStagingCopyConfiguration", Culture); }
		}

		internal static string ToolTipWarehouseCopyConfiguration
		{
			get { return ResourceManager.GetString("ToolTipWarehouseCopyConfiguration", Culture); }
		}

		internal static string WSACredentials
		{
			get { return ResourceManager.GetString("WSACredentials", Culture); }
		}

		internal static string WSAPassword
		{
			get { return ResourceManager.GetString("WSAPassword", Culture); }
		}

		internal static string WSAServerSaved
		{
			get { return ResourceManager.GetString("WSAServerSaved", Culture); }
		}

		internal static string WSAUser
		{
			get { return ResourceManager.GetString("WSAUser", Culture); }
		}

		internal static string WarningStagingToWarehouse
		{
			get { return ResourceManager.GetString("WarningStagingToWarehouse", Culture); }
		}

		internal static string WarningUnknownToStaging
		{
			get { return ResourceManager.GetString("WarningUnknownToStaging", Culture); }
		}

		internal static string WarningUnknownToWarehouse
		{
			get { return ResourceManager.GetString("WarningUnknownToWarehouse", Culture); }
		}

		internal static string WarningWarehouseToStaging
		{
			// Each read goes back to ResourceManager, which serves it from the resource set it has
			// cached for the culture. A repeated read therefore costs a lookup, not a new load of
			// the resources.
			get { return ResourceManager.GetString("WarningWarehouseToStaging", Culture); }
		}
	}
}
