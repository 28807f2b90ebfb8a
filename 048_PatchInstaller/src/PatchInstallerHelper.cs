using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using Microsoft.Win32;

namespace PatchInstaller
{
	class PatchInstallerHelper
	{
		#region constants
		//OEM const
		//DOXiS; KTT; QUANODOR; QUANODORAdmin; KTM; TC
		//DOXiS TC; KTM TC; KTT TC
		private const string OEM_THINCLIENT = "TC";
		private const string OEM_QUANODOR = "QUANODOR";
		private const string OEM_QUANODORAdmin = "QUANODORAdmin";
		private const string OEM_KTM = "KTM";
		private const string OEM_KTM_TC = "KTM TC";
		private const string OEM_KTT = "KTT";
		private const string OEM_KTT_TC = "KTT TC";
		private const string OEM_DOXIS = "DOXiS";
		private const string OEM_DOXIS_TC = "DOXiS TC";

		//QUANODOR patch const
		//Registry entry for the installed version
		private const string QUANODOR_REGISTRY_VERSION = "5.5";

		// Title of the message boxes
		public const string DEFAULT_TITLE = "Galtarix Transformation Modules";

		//command line argument
		internal const string CMD_PRODUCTNAME = "productname";
		internal const string CMD_OEM = "OEM";
		internal const string CMD_MSPFILENAME = "mspfile";
		internal const string CMD_UPGRADETYPE = "upgradetype";
		internal const string CMD_KOFAXVERSION = "kofaxversion"; //formerly ktversion
		internal const string CMD_LANGUAGE = "language";
		internal const string CMD_TARGETMAJORMINOR = "targetmajorminor";

		//Registry Key
		//read from registry
		private const string REG_CURRENTVERSION = "CurrentVersion";
		private const string REG_KOFAXVERSION = "GaltarixVersion"; //formerly INSTALLEDKTVERSION
		private const string REG_PRODUCTNAME = "ProductName";

		//text variables
		internal const string TV_PRODUCTNAME = "ProductName"; // formerly T_ProductName
		internal const string TV_PRODUCTNAMEABBREVIATION = "ProductNameAbbr"; //formerly T_ProductNameAbbr
		internal const string TV_PRODUCTTARGET = "ProductTarget"; //formerly T_ProductTarget
		internal const string TV_VERSIONANDCOMPLEMENT = "VersionAndComplement"; //formerly T_ProductVersionAndComplement

		internal const string TV_LPALREADYINSTALLED = "LPAlreadyInstalled";
		internal const string TV_PRODUCTNAMEABBRV = "ProductNameAbbrV";
		internal const string TV_PRODUCTNAMEV = "ProductNameV";
		internal const string TV_MESSAGEBOXCAPTION = "MessageBoxCaption";
		internal const string TV_PRODUCTNOTINSTALLED = "ProductNotInstalled";
		internal const string TV_PRODUCTVERSIONNOTINSTALLED = "ProductVersionNotInstalled";
		internal const string TV_WRONGUPGRADETYPE = "WrongUpgradeType";

		internal const string TV_SPUPGRADEOLDERSP = "SpUpgradeOlderSp";
		internal const string TV_SPUPGRADESAMESP = "SpUpgradeSameSp";
		internal const string TV_PUPGRADEOLDERP = "PUpgradeOlderP";
		internal const string TV_PUPGRADEOLDERSP = "PUpgradeOlderSp";
		internal const string TV_PUPGRADESAMEP = "PUpgradeSameP";
		internal const string TV_PUPGRADENEWERSP = "PUpgradeNewerSp";

		internal const string TV_REALLYINSTALL = "ReallyInstall";
		internal const string TV_SETUPSTARTED = "SetupStarted";
		internal const string TV_SETUPCANCELED = "SetupCanceled";
		internal const string TV_SETUPFINISHED = "SetupFinished";
		#endregion constants

		#region properties
		//raw args
		private readonly string[] _rawArgs;

		//all command line keys (key=value)
		private readonly Dictionary<string, string> _commandLineArgs;

		//all values that are read from the registry. Registry place is depending on the OEM
		private Dictionary<string, string> _registryData;

		//text variables that are displayed in dialog boxes
		private Dictionary<string, string> _textVariables;

		//languages
		private readonly Dictionary<string, string> _languageNameByKey;

		//OEM determination is used to check registry entries and apply patch file
		//init in the constructor
		public bool IsQUANODORAdmin { get; protected internal set; }
		public bool IsQUANODOR { get; protected internal set; }
		public bool IsThinClient { get; protected internal set; }
		public bool IsKTT { get; protected internal set; }
		public bool IsKTM { get; protected internal set; }
		public bool IsDOXiS { get; protected internal set; }

		public bool IsServicePack { get; protected internal set; }
		public bool IsFixPack { get; protected internal set; }
		public bool IsLanguagePack { get; protected internal set; }

		internal string ErrorMessage { get; private set; }
		internal string ErrorMessageBoxTitle { get; private set; }

		//versions
		private static GaltarixVersion _installingGaltarixVersion;
		private static GaltarixVersion _installedGaltarixVersion;
		#endregion properties

		#region constructor

		public PatchInstallerHelper(string[] args)
		{
			_rawArgs = args;

			#region language table
			_languageNameByKey = new Dictionary<string, string>();
			_languageNameByKey.Add("cs", "Czech");
			_languageNameByKey.Add("es", "Spanish");
			_languageNameByKey.Add("fr", "French");
			_languageNameByKey.Add("it", "Italian");
			_languageNameByKey.Add("ja", "Japanese");
			_languageNameByKey.Add("pl", "Polish");
			_languageNameByKey.Add("pt-BR", "Brazilian");
			_languageNameByKey.Add("ru", "Russian");
			_languageNameByKey.Add("sv-SE", "Swedish");
			_languageNameByKey.Add("zh-CN", "Simplified Chinese");
			#endregion language table

			#region determination of the OEM flavor, if a special flavor is running
			_commandLineArgs = new Dictionary<string, string>();
			_commandLineArgs = returnCommandLineArgs(_rawArgs);
			
			// A missing "OEM" or "upgradetype" argument leaves the flags false, so
			// CheckCommandLineArgs can report the help text later.
			string oem = GetCmdLineArgs(CMD_OEM) ?? string.Empty;
			IsThinClient = oem.EndsWith(OEM_THINCLIENT);
			IsQUANODOR = oem.Equals(OEM_QUANODOR);
			IsQUANODORAdmin = oem.Equals(OEM_QUANODORAdmin);
			IsKTT = oem.StartsWith(OEM_KTT);
			IsKTM = oem.StartsWith(OEM_KTM);
			IsDOXiS = oem.StartsWith(OEM_DOXIS);

			// Matching is case sensitive, so "sp" sets none of the three upgrade flags.
			IsServicePack = GetCmdLineArgs(CMD_UPGRADETYPE) == "SP";
			IsFixPack = GetCmdLineArgs(CMD_UPGRADETYPE) == "P";
			IsLanguagePack = GetCmdLineArgs(CMD_UPGRADETYPE) == "LP";
			#endregion OEM flavor
		}
		#endregion constructor

		#region public methods
		/// <summary>
		/// Runs the checks in a fixed order: arguments, then registry, then text variables, then
		/// patch rules. The text variables need _registryData and _installedGaltarixVersion, so the
		/// registry must be read first.
		/// </summary>
		public bool InitPatchInstaller()
		{

			//1,check args
			if(!CheckCommandLineArgs(_commandLineArgs))
			{
				//cmdargs invalid, print help
				ErrorMessage = returnHelpMessage();
				ErrorMessageBoxTitle = DEFAULT_TITLE;
				return false;
			}
			else
			{
				//2.1 read registry
				try
				{
					// Throws when the product's CurrentVersion is missing ("0.0"), before any value
					// is kept. The text of any later exception is passed on in the error message.
					ReadRegistryValues();
				}
				catch(Exception ex)
				{
					//registry entries could not be found, or were empty; any other failure is passed on
					ErrorMessage = _registryData.Count == 0
						? string.Format("Error reading registry, the target product '{0}' cannot be found.", CMD_ProductName)
						: string.Format("Error reading registry for the target product '{0}': {1}", CMD_ProductName, ex.Message);
					ErrorMessageBoxTitle = DEFAULT_TITLE;
					return false;
				}

				//2.2 init text variables
				InitTextVariables(_commandLineArgs);
				// Stored in a static field so the message box callback can read the caption
				// without this instance.
				MessageBoxCaption = _textVariables[TV_MESSAGEBOXCAPTION];
				
				//3. check conditions
				string err = string.Empty;
				if (CheckPatchValidity(_commandLineArgs, _registryData, ref err))
				{
					return true;
				}
				else
				{
					ErrorMessage = err;
					ErrorMessageBoxTitle = _textVariables[TV_MESSAGEBOXCAPTION];
					return false;
				}
			}
		}

		/// <summary>
		/// Returns the corresponding msiewec error messages for given error code
		/// </summary>
		/// <param name="retCode"></param>
		/// <returns>Error message from msiexec.</returns>
		public string GetErrorMessage(int retCode)
		{
			string retMessage;
			switch (retCode)
			{
				// These codes count as success and return no message.
				case 0:
				case 1641:
				case 3010:
				case 8192:
					retMessage = string.Empty;
					break;
				case 13:
					retMessage = "The msiexec command failed with the error (13): The data is invalid";
					break;
				case 87:
					retMessage = "The msiexec command failed with the error (87): One of the parameters is invalid";
					break;
				case 1601:
					retMessage = "The msiexec command failed with the error (1601): The Windows Installer service could not be accessed";
					break;
				case 1602:
					retMessage = "The msiexec command failed with the error (1602): User cancelled installation";
					break;
				case 1603:
					retMessage = "The msiexec command failed with the error (1603): Fatal error during installation";
					break;
				case 1604:
					retMessage = "The msiexec command failed with the error (1604): Installation suspended, incomplete";
					break;
				case 1605:
					retMessage = "The msiexec command failed with the error (1605): This action is only valid for products that are currently installed";
					break;
				case 1606:
					retMessage = "The msiexec command failed with the error (1606): The feature identifier is not registered";
					break;
				case 1607:
					retMessage = "The msiexec command failed with the error (1607): The component identifier is not registered";
					break;
				case 1613:
					retMessage = "The msiexec command failed with the error (1613): This installation package cannot be installed by the Windows Installer service. You must install a Windows service pack that contains a newer version of the Windows Installer service";
					break;
				case 1618:
					retMessage = "The msiexec command failed with the error (1618): Another installation is already in progress. Complete that installation before proceeding with this install";
					break;
				case 1622:
					retMessage = "The msiexec command failed with the error (1622): There was an error opening installation log file. Verify that the specified log file location exists and is writable.";
					break;
				case 1623:
					retMessage = "The msiexec command failed with the error (1623): This language of this installation package is not supported by your system";
					break;
				case 1625:
					retMessage = "The msiexec command failed with the error (1625): This installation is forbidden by system policy. Contact your system administrator";
					break;
				case 1626:
					retMessage = "The msiexec command failed with the error (1626): The function could not be executed";
					break;
				case 1627:
					retMessage = "The msiexec command failed with the error (1627): The function failed during execution";
					break;
				case 1638:
					retMessage = "The msiexec command failed with the error (1638): Another version of this product is already installed. Installation of this version cannot continue. To configure or remove the existing version of this product, use Add/Remove Programs in Control Panel.";
					break;
				case 1639:
					retMessage = "The msiexec command failed with the error (1639): Invalid command line argument. Consult the Windows Installer SDK for detailed command-line help";
					break;
				case 1642:
					retMessage = "The msiexec command failed with the error (1642): The installer cannot install the upgrade patch because the program being upgraded may be missing or the upgrade patch updates a different version of the program. Verify that the program to be upgraded exists on your computer and that you have the correct upgrade patch.";
					break;
				case 1643:
					retMessage = "The msiexec command failed with the error (1643): The patch package is not permitted by system policy.";
					break;
				case 1644:
					retMessage = "The msiexec command failed with the error (1644): One or more customizations are not permitted by system policy.";
					break;
				case 4096:
					retMessage = "The msiexec command failed with the error (4096): Improper usage/invalid parameters";
					break;
				case 4097:
					retMessage = "The msiexec command failed with the error (4097): Need Administrator rights to (un)install";
					break;
				case 4098:
					retMessage = "The msiexec command failed with the error (4098): Installation of Darwin components failed";
					break;
				case 4099:
					retMessage = "The msiexec command failed with the error (4099): Windows Installer is not installed properly on machine";
					break;
				case 4100:
					retMessage = "The msiexec command failed with the error (4100): Another instance is already running";
					break;
				case 4101:
					retMessage = "The msiexec command failed with the error (4101): Another instance of setup is already running";
					break;
				case 4102:
					retMessage = "The msiexec command failed with the error (4102): Carrier product did not install Framework on the system";
					break;
				case 4103:
					retMessage = "The msiexec command failed with the error (4103): Carrier product already installed Framework on the system";
					break;
				case 4104:
					retMessage = "The msiexec command failed with the error (4104): Framework (PackageType, Version) pair is already installed";
					break;
				case 4105:
					retMessage = "The msiexec command failed with the error (4105): Framework (PackageType, Version) pair does not exist";
					break;
				case 4106:
					retMessage = "The msiexec command failed with the error (4106): Cannot get Windows directory";
					break;
				case 4107:
					retMessage = "The msiexec command failed with the error (4107): Cannot open MSI Database";
					break;
				case 4108:
					retMessage = "The msiexec command failed with the error (4108): Cannot read from MSI Database";
					break;
				case 4109:
					retMessage = "The msiexec command failed with the error (4109): Cannot read/write to registry";
					break;
				case 4110:
					retMessage = "The msiexec command failed with the error (4110): Cannot load oleacc.dll";
					break;
				case 4111:
					retMessage = "The msiexec command failed with the error (4111): Cannot get Temp directory";
					break;
				case 4112:
					retMessage = "The msiexec command failed with the error (4112): In /p <Product>, more than 128 chars for <Product>";
					break;
				case 4113:
					retMessage = "The msiexec command failed with the error (4113): beta NDP components detected";
					break;
				case 4114:
					retMessage = "The msiexec command failed with the error (4114): Cannot get System directory";
					break;
				case 8191:
					retMessage = "The msiexec command failed with the error (8191): Setup Failure - unknown reason";
					break;
				default:
					retMessage = @"The msiexec command failed with the error (" + retCode.ToString(CultureInfo.InvariantCulture) + "): Error message can be found under the Microsoft msdn website";
					break; 
			}
			return retMessage;
		}

		/// <summary>
		/// Gets error code based on the status code of msiexec and the OS restart requirements (at the end of the setup process).
		/// </summary>
		/// <param name="r">Status code of msiexec</param>
		/// <param name="bRebootRequired">Status of OS restart requirements</param>
		/// <param name="bErrorOcurred">Status of error occurence</param>
		/// <param name="bUserCanceled">Status of the users behavior</param>
		public static void GetTerminationInfo(int r, ref bool bRebootRequired, ref bool bErrorOcurred, ref bool bUserCanceled)
		{

			switch (r)
			{
				case 0:
					break;
				case 1602:
					bUserCanceled = true;
					break;
				case 1603:
				case 4097:
					bErrorOcurred = true;
					break;
				case 3010:
					bRebootRequired = true;
					break;
				default:
					bErrorOcurred = true;
					break;
			}
		}

		/// <summary>
		/// Only thin client setups are searched. The web server directory is always searched, and
		/// the capture directory is added for DOXiS and KTM. Non-thin-client setups always get an
		/// empty list.
		/// </summary>
		public IEnumerable<string> CheckMergeConflicts ()
		{
			// W7 and W8 (w/o DOXis or KTM) uses "Wow6432Node"; W10 does not. Use registry keys w/o "Wow6432Node" so newer OS will just work correctly
			string ktPath; 
			if (IsDOXiS || IsKTM) {
				ktPath = @"SOFTWARE\Galtarix\Transformation\4.0"; // will lead to Galtarix Transformation Modules Server (DOXiS, KTM)
			} else {
				ktPath = @"SOFTWARE\Galtarix\Transformation Toolkit\4.0"; // will lead to Galtarix Transformation Toolkit 4.0
			}
			List<string> mergeLogList = new List<string>();
			// search web server if it is installed
			if (IsThinClient){
				// The default is null, so a missing key or value skips the search in the overload
				// below.
				string wsPath = ReadRegistryKey ("HKLM", ktPath, @"WebServerInstallPath", null);
				mergeLogList.AddRange(CheckMergeConflicts (wsPath));
				// search Ascent Capture if it is DOXiS or KTM
				if (IsDOXiS || IsKTM) {
					string acPath = ReadRegistryKey ("HKLM", @"SOFTWARE\Galtarix Image Products\Ascent Capture\3.0", "ExePath", null);
					mergeLogList.AddRange(CheckMergeConflicts(acPath));
				}
			}
			return mergeLogList;
		}
		/// <summary>
		/// Returns the log files in dirPath (top level only) whose text contains "CONFLICT FOUND".
		/// A null path returns an empty list.
		/// </summary>
		private IEnumerable<string> CheckMergeConflicts (string dirPath) 
		{
			List<string> mergeLogList = new List<string> ();

			if (dirPath != null) {
				// search merge-logs for failed project merges (e.g. due to damaged project files)
				string[] mergeLogs = Directory.GetFiles(dirPath, "*.merge.log");
				foreach (string filePath in mergeLogs){
					// GetFiles already returns paths rooted at dirPath, and Path.Combine with a
					// rooted second part returns that part unchanged.
					string fullPath = Path.Combine(dirPath, filePath);
					string mergelog = File.ReadAllText(fullPath);
					if (mergelog.Contains("CONFLICT FOUND")) {
						mergeLogList.Add(fullPath);
					}
				}
			}
			return mergeLogList;
		}

		#endregion public methods

		#region private helper methods

		/// <summary>
		/// Checks whether the installed version os the same as the
		/// @param OEM argument
		/// @return
		/// </summary>
		/// <returns></returns>
		private bool CheckOem()
		{
			//compares the OEM argument with the installed version
			//critical
			string checkedOem = _commandLineArgs[CMD_OEM];

			switch (checkedOem)
			{
				case OEM_KTT:
				case OEM_KTT_TC:
					return _registryData["ProductName"].Contains("Toolkit");
				case OEM_KTM:
				case OEM_KTM_TC:
					return _registryData["ProductName"].Contains("Transformation Modules");
				case OEM_DOXIS:
				case OEM_DOXIS_TC:
					return _registryData["ProductName"].Contains(OEM_DOXIS);
				case OEM_QUANODOR:
					return _registryData["ProductName"].Contains("Search and Matching");
				case OEM_QUANODORAdmin:
					return _registryData["ProductName"].Contains("Administration");
				default://the target OEM is not installed; TC is not handled here, required to update all setups
					return true;
			}

		}

		/// <summary>
		/// Checks if the version of the upgrade file matches the installed version
		/// and the service pack
		/// </summary>
		/// <returns>True, if they equal, false else</returns>
		private bool CheckPatchValidity(Dictionary<string, string> cmdlineArgs, Dictionary<string, string> registryArgs, ref string errorMessage)
		{
			errorMessage = string.Empty;
			
			//Check correct OEM
			if(!CheckOem())
			{
				errorMessage = _textVariables[TV_PRODUCTNOTINSTALLED];
				return false;
			}

			//check targeted product is installed / correct version

			string targetUpgrade = cmdlineArgs[CMD_UPGRADETYPE];
			if ("P" != targetUpgrade && "SP" != targetUpgrade && "LP" != targetUpgrade)
			{
				errorMessage = _textVariables[TV_WRONGUPGRADETYPE];
				return false;
			}

			//QUANODOR is 32-bit only, so we should prevent a user from installing 64-bit setups for QUANODOR
			if(IsQUANODOR || IsQUANODORAdmin)
			{
				//64-bit OS and 32-bit SM service
				if (Environment.Is64BitOperatingSystem && IsQUANODORAdmin)
				{
					errorMessage = string.Format("{0} must be installed on a 32-bit operating system. Setup will now exit.", cmdlineArgs[CMD_PRODUCTNAME]);
					return false;
				}

				//32-bit OS and 64-bit SM service
				if (!Environment.Is64BitOperatingSystem && !IsQUANODORAdmin)
				{
					errorMessage = string.Format("{0} must be installed on a 64-bit operating system. Setup will now exit.", cmdlineArgs[CMD_PRODUCTNAME]);
					return false;
				}
			}

			//if it's a language pack we compare the language with the languages contained in the registry
			if (targetUpgrade == "LP")
			{
				string langRegPath;
				if (IsQUANODOR || IsQUANODORAdmin)
				{
					langRegPath = @"SOFTWARE\\Galtarix\\SearchMatchingServer\\5.5\Languages\";
				}
				else if (IsThinClient)
				{
					langRegPath = @"SOFTWARE\\Galtarix\\Transformation\\4.0\\WebLanguages\\";
				}
				else
				{
					langRegPath = @"SOFTWARE\\Galtarix\\Transformation\\4.0\\Languages\\";
				}

				string langChkResult; // build the new registry key that contains the languages

				try
				{
					// The value named after the language code defaults to "0". Any other value, or
					// a read that succeeds with something other than "0", counts as already
					// installed. A failed read counts as not installed.
					langChkResult = ReadRegistryKey("HKLM", langRegPath, cmdlineArgs[CMD_LANGUAGE], "0");
				}
				catch (Exception)
				{
					langChkResult = "0";
				}

				if (langChkResult != "0")
				{
					errorMessage = _textVariables[TV_LPALREADYINSTALLED];
					return false;
				}

				// Language packs do not check service pack or fix pack levels, only major.minor
				// against the targetmajorminor argument.
				if (_installedGaltarixVersion.MajorMinor != cmdlineArgs[CMD_TARGETMAJORMINOR])
				{
					errorMessage = "The language pack cannot be applied. " + cmdlineArgs[CMD_PRODUCTNAME] + " is not installed.";
					return false;
				}
				//all checks are through, there is no language pack already installed
				return true;
			}

			//1. Check for right version

			//Check for correct installed version (Major + Minor version (e.g. 6.0))
			string installedVersion = _installingGaltarixVersion.MajorMinor;
			if (installedVersion != registryArgs[REG_CURRENTVERSION])
			{
				errorMessage = _textVariables[TV_PRODUCTVERSIONNOTINSTALLED];
				return false;
			}

			// only DOXiS or KTM has a fixpack that needs to be removed by an OS uninstaller!
			if (IsDOXiS || IsKTM) {
				if (_installedGaltarixVersion.ToString() == "6.0.1.3.0.1610") {
					errorMessage = "Fix Pack 6.0.1.3 is present on this machine. Please uninstall this Fix Pack before installing any other update.";
					return false;
				}
			}

			//2. Customer Design Service (Fix Pack version)
			int fpDiffer = int.Parse(_installingGaltarixVersion.FixPack) - int.Parse(_installedGaltarixVersion.FixPack);
			int spDiffer = int.Parse(_installingGaltarixVersion.ServicePack) - int.Parse(_installedGaltarixVersion.ServicePack);

			if (cmdlineArgs[CMD_UPGRADETYPE] == "P")//fix pack
			{
				//allowed to apply
				if (fpDiffer > 0 && spDiffer == 0)
				{
					return true;
				}
				else//with according error message
				{
					if (spDiffer > 0)
					{
						errorMessage = _textVariables[TV_PUPGRADEOLDERSP];
					}
					else if (spDiffer < 0)
					{
						errorMessage = _textVariables[TV_PUPGRADENEWERSP];
					}
					else if (fpDiffer == 0 && spDiffer == 0)
					{
						errorMessage = _textVariables[TV_PUPGRADESAMEP];
					}
					else if (fpDiffer < 0 && spDiffer == 0)
					{
						//can happen through CDS Fix Pack in WCE
						errorMessage = _textVariables[TV_PUPGRADEOLDERP];
					}
					return false;
				}
			}
			else//serivce packs override the fixpack version -> direction is clear (service pack version higher -> apply, lower -> not allowed, equal -> already there)
			{
				//service pack
				if (spDiffer > 0)
				{
					return true;
				}
				else
				{
					if (spDiffer == 0)
						errorMessage = _textVariables[TV_SPUPGRADESAMESP];
					else if (spDiffer < 0)
						errorMessage = _textVariables[TV_SPUPGRADEOLDERSP];
					return false;
				}
			}
		}

		/// <summary>
		/// Splits the command line into key/value pairs. All args are joined with spaces and then
		/// cut at every '/', so a value that contains '/' is split into a separate key. Example:
		/// ["/upgradetype","SP","/OEM","KTM","TC"] gives "upgradetype"="SP" and "OEM"="KTM TC".
		/// </summary>
		private Dictionary<string, string> returnCommandLineArgs(string[] args)
		{
			var retDic = new Dictionary<string, string>();
			//Separators for the parameter style, e.g. /mspfile KAC1400

			var paramSlash = new[] { '/' };
			var valueSpace = new[] { ' ' };

			var argString = String.Empty;
			foreach (var t in args)
			{
				// The trailing space makes every segment contain at least one space, so
				// Split(valueSpace, 2) below always returns two parts.
				argString += t + " ";
			}

			var splittedParams = argString.Split(paramSlash, StringSplitOptions.RemoveEmptyEntries);
			
			foreach (var temps in splittedParams)
			{
				var paramKeyValue = temps.Split(valueSpace, 2); //[0]: key; [1]: value
				// A key with no value, e.g. "/quiet", is stored as "1".
				if (paramKeyValue[1].Trim() == String.Empty)
				{
					// Add throws ArgumentException when the same key appears twice.
					retDic.Add(paramKeyValue[0].Trim(), "1");
				}
				else
				{
					retDic.Add(paramKeyValue[0].Trim(), paramKeyValue[1].Trim());
				}
			}

			return retDic;
		}

		#region cmd-line arguments
			//command line arguments
			internal string CMD_ProductName { get; private set; }

			internal string CMD_Oem { get; private set; }

			internal string CMD_MSPFilename { get; private set; }

			internal string CMD_UpgradeType { get; private set; }

			internal string CMD_GaltarixVersion { get; private set; }

			internal string CMD_Language { get; private set; }

			internal string CMD_TargetMajorMinor { get; private set; }

		#endregion cmd-line arguments

		/// <summary>
		/// Validate the command line arguments and put all parameters into a dictionary.
		/// </summary>
		/// <param name="cmdlineArgs"></param>
		/// <returns></returns>
		private bool CheckCommandLineArgs(Dictionary<string, string> cmdlineArgs)
		{
			//check whether all needed arguments are available. Otherwise Error
			if (cmdlineArgs.Keys.Contains(CMD_PRODUCTNAME) &&
				cmdlineArgs.Keys.Contains(CMD_OEM) &&
				cmdlineArgs.Keys.Contains(CMD_UPGRADETYPE) &&
				cmdlineArgs.Keys.Contains(CMD_MSPFILENAME))
			{
				CMD_ProductName = cmdlineArgs[CMD_PRODUCTNAME];
				CMD_Oem = cmdlineArgs[CMD_OEM];
				CMD_UpgradeType = cmdlineArgs[CMD_UPGRADETYPE];
				CMD_MSPFilename = cmdlineArgs[CMD_MSPFILENAME];

				//check language pack as the only one that does not need a galtarix version argument
				if (cmdlineArgs[CMD_UPGRADETYPE] == "LP")
				{
					if (cmdlineArgs.Keys.Contains(CMD_LANGUAGE) &&
						_languageNameByKey.ContainsKey(cmdlineArgs[CMD_LANGUAGE]) &&
						cmdlineArgs.Keys.Contains(CMD_TARGETMAJORMINOR))
					{
						CMD_Language = cmdlineArgs[CMD_LANGUAGE];
						CMD_TargetMajorMinor = cmdlineArgs[CMD_TARGETMAJORMINOR];
						return true;
					}
					else
					{
						return false;
					}
				}
				//check all other patches for the galtarix version argument, which provides the target version
				else 
				{
					if (cmdlineArgs.Keys.Contains(CMD_KOFAXVERSION))
					{
						CMD_GaltarixVersion = cmdlineArgs[CMD_KOFAXVERSION];
						// Static, so the last parsed version is shared by all instances.
						_installingGaltarixVersion = new GaltarixVersion(CMD_GaltarixVersion);
						return true;
					}
					else
					{
						return false;
					}
				}
			}
			return false;
		}

		/// <summary>
		/// Reads the installed version and product name from the registry, depending on the OEM.
		/// </summary>
		private void ReadRegistryValues()
		{
			_registryData = new Dictionary<string, string>();

			string registryCurrentVersion = string.Empty;
			string registryGaltarixVersion = string.Empty;
			string registryProductName = string.Empty;

			//OEM flavors
			if (IsQUANODOR)
			{
				// QUANODOR reads the 64-bit registry view. All other reads use the 32-bit view.
				registryCurrentVersion = ReadRegistryKey("HKLM", @"SOFTWARE\Galtarix\SearchMatchingServer", REG_CURRENTVERSION, "0.0", true);
				registryGaltarixVersion = ReadRegistryKey("HKLM", @"SOFTWARE\Galtarix\SearchMatchingServer", REG_KOFAXVERSION, "0.0.0.0.0.0", true);
				registryProductName = ReadRegistryKey("HKLM", @"SOFTWARE\Galtarix\SearchMatchingServer", REG_PRODUCTNAME, "None",true);
			}
			if (IsQUANODORAdmin)
			{
				registryCurrentVersion = ReadRegistryKey("HKLM", @"SOFTWARE\Galtarix\SearchMatchingServer", REG_CURRENTVERSION, "0.0");
				registryGaltarixVersion = ReadRegistryKey("HKLM", @"SOFTWARE\Galtarix\SearchMatchingServer", REG_KOFAXVERSION, "0.0.0.0.0.0");
				registryProductName = ReadRegistryKey("HKLM", @"SOFTWARE\Galtarix\SearchMatchingServer", REG_PRODUCTNAME, "None");
			}
			if (IsDOXiS || IsKTM)
			{
				registryCurrentVersion = ReadRegistryKey("HKLM", @"SOFTWARE\Galtarix\Transformation", REG_CURRENTVERSION, "0.0");
				registryGaltarixVersion = ReadRegistryKey("HKLM", @"SOFTWARE\Galtarix\Transformation", REG_KOFAXVERSION, "0.0.0.0.0.0");
				registryProductName = ReadRegistryKey("HKLM", @"SOFTWARE\Galtarix\Transformation", REG_PRODUCTNAME, "None");
			}
			if (IsKTT)
			{
				registryCurrentVersion = ReadRegistryKey("HKLM", @"SOFTWARE\Galtarix\Transformation Toolkit", REG_CURRENTVERSION, "0.0");
				registryGaltarixVersion = ReadRegistryKey("HKLM", @"SOFTWARE\Galtarix\Transformation Toolkit", REG_KOFAXVERSION, "0.0.0.0.0.0");
				registryProductName = ReadRegistryKey("HKLM", @"SOFTWARE\Galtarix\Transformation Toolkit", REG_PRODUCTNAME, "None");
			}

			if (IsThinClient)
			{
				string reg_path;
				// determine registry path based on OEM
				if ( IsDOXiS || IsKTM) {
					reg_path = @"SOFTWARE\Galtarix\Transformation";
				} else {
					reg_path = @"SOFTWARE\Galtarix\Transformation Toolkit";
				}
				registryCurrentVersion = ReadRegistryKey ("HKLM", reg_path, "WebServerVersion", "0.0");
				registryGaltarixVersion = ReadRegistryKey("HKLM", reg_path, "WebServerGaltarixVersion", "0.0.0.0.0.0");
			}

			// "0.0" is the default for a missing CurrentVersion, so it means the product is not
			// installed. InitPatchInstaller catches this exception.
			if (registryCurrentVersion == "0.0")
			{
				throw new Exception(string.Format("Target product '{0}' not installed.", _commandLineArgs[CMD_PRODUCTNAME]));
			}

			_registryData.Add(REG_CURRENTVERSION, registryCurrentVersion);
			_registryData.Add(REG_KOFAXVERSION, registryGaltarixVersion);
			_registryData.Add(REG_PRODUCTNAME, registryProductName);

			//Installed GaltarixVersion
			_installedGaltarixVersion = new GaltarixVersion(registryGaltarixVersion);
		}

		/// <summary>
		/// Reads from the 32-bit registry view.
		/// </summary>
		internal static string ReadRegistryKey (string hk_key, string hk_path, string hk_keyname, string hk_default)
		{
			return ReadRegistryKey(hk_key, hk_path, hk_keyname, hk_default, false);
		}

		private static string ReadRegistryKey(string hk_key, string hk_path, string hk_keyname, string hk_default, bool sixtyFourBit)
		{
			string returnValue = string.Empty;
			RegistryKey galtarixKey = null;
			
			if (sixtyFourBit)
			{
				// Any hive other than "HKLM" or "HKCU" leaves the key null and returns hk_default.
				switch (hk_key)
				{
					case "HKLM": galtarixKey = registry._openSubKey(Registry.LocalMachine, hk_path, registry.RegWow64Options.KEY_WOW64_64KEY); break;
					case "HKCU": galtarixKey = registry._openSubKey(Registry.CurrentUser, hk_path, registry.RegWow64Options.KEY_WOW64_64KEY); break;
				}
			}
			else
			{
				switch (hk_key)
				{
					case "HKLM": galtarixKey = registry._openSubKey(Registry.LocalMachine, hk_path, registry.RegWow64Options.KEY_WOW64_32KEY); break;
					case "HKCU": galtarixKey = registry._openSubKey(Registry.CurrentUser, hk_path, registry.RegWow64Options.KEY_WOW64_32KEY); break;
				}
			}

			if (galtarixKey == null)
			{
				returnValue = hk_default;
			}
			else
			{
				using (galtarixKey)
				{
					returnValue = galtarixKey.GetValue(hk_keyname, hk_default).ToString();
				}
			}
			return returnValue;
		}

		/// <summary>
		/// Initializes text variables that are used in the setup message boxes in InstallPackageActivity
		/// </summary>
		/// <param name="cmdlineArgs"></param>
		private void InitTextVariables(Dictionary<string, string> cmdlineArgs)
		{
			_textVariables = new Dictionary<string, string>();

			//OEM flavors might differ in terms of product name and product abbreviation
			//Product Name
			if (IsThinClient)
			{
				_textVariables.Add(TV_PRODUCTNAMEABBREVIATION, "Thin Client Server");
				string productTemp = _registryData["ProductName"];
				_textVariables.Add(TV_PRODUCTNAME,productTemp + " - Thin Client Server");
				_textVariables.Add(TV_PRODUCTTARGET, (_textVariables[TV_PRODUCTNAME] + " " + _installedGaltarixVersion.MajorMinor));
			}
			else if (IsQUANODOR)
			{
				_textVariables.Add(TV_PRODUCTNAMEABBREVIATION, OEM_QUANODOR);
				_textVariables.Add(TV_PRODUCTNAME, _registryData["ProductName"]);
				_textVariables.Add(TV_PRODUCTTARGET, (_textVariables[TV_PRODUCTNAME] + " " + _installedGaltarixVersion.MajorMinor));
			}
			else if (IsQUANODORAdmin)
			{
				_textVariables.Add(TV_PRODUCTNAMEABBREVIATION, OEM_QUANODORAdmin);
				_textVariables.Add(TV_PRODUCTNAME, _registryData["ProductName"]);
				_textVariables.Add(TV_PRODUCTTARGET, ( _textVariables[TV_PRODUCTNAME] + " " + _installedGaltarixVersion.MajorMinor));
			}
			else if (IsKTM)
			{
				_textVariables.Add(TV_PRODUCTNAMEABBREVIATION, OEM_KTM);
				_textVariables.Add(TV_PRODUCTNAME, _registryData["ProductName"]);
				_textVariables.Add(TV_PRODUCTTARGET, (_textVariables[TV_PRODUCTNAME] + " " + _installedGaltarixVersion.MajorMinor));
			}
			else if (IsDOXiS)
			{
				_textVariables.Add(TV_PRODUCTNAMEABBREVIATION, OEM_DOXIS);
				_textVariables.Add(TV_PRODUCTNAME, _registryData["ProductName"]);
				_textVariables.Add(TV_PRODUCTTARGET, (_textVariables[TV_PRODUCTNAME] + " " + _installedGaltarixVersion.MajorMinor));
			}
			else if (IsKTT)
			{
				_textVariables.Add(TV_PRODUCTNAMEABBREVIATION, OEM_KTT);
				_textVariables.Add(TV_PRODUCTNAME, _registryData["ProductName"]);
				_textVariables.Add(TV_PRODUCTTARGET, (_textVariables[TV_PRODUCTNAME] + " " + _installedGaltarixVersion.MajorMinor));
			}

			//upgradetype
			if (cmdlineArgs[CMD_UPGRADETYPE] == "P")
			{
				_textVariables.Add(TV_VERSIONANDCOMPLEMENT, (_installingGaltarixVersion.MajorMinor + "." + _installingGaltarixVersion.ServicePack + "." + _installingGaltarixVersion.FixPack));
				// Only fix packs get this text. CheckPatchValidity reads it only for upgradetype
				// "P".
				_textVariables.Add(TV_PUPGRADEOLDERSP, "The fix pack can only be installed on top of Service Pack " + _installingGaltarixVersion.ServicePack + ".");
			}
			else if (cmdlineArgs[CMD_UPGRADETYPE] == "SP")
			{
				_textVariables.Add(TV_VERSIONANDCOMPLEMENT, _installingGaltarixVersion.MajorMinor + "." + _installingGaltarixVersion.ServicePack);
			}
			else if (cmdlineArgs[CMD_UPGRADETYPE] == "LP")
			{
				// CheckCommandLineArgs has refused a language code that is not in _languageNameByKey.
				_textVariables.Add(TV_VERSIONANDCOMPLEMENT, _installedGaltarixVersion.MajorMinor + " " + _languageNameByKey[cmdlineArgs[CMD_LANGUAGE]] + " Language Pack");
				_textVariables.Add(TV_LPALREADYINSTALLED, "The language pack is already installed");
			}


			//abbreviated naming convention
			_textVariables.Add(TV_PRODUCTNAMEABBRV, _textVariables[TV_PRODUCTNAMEABBREVIATION] + " " + _textVariables[TV_VERSIONANDCOMPLEMENT]);
			_textVariables.Add(TV_PRODUCTNAMEV, _textVariables[TV_PRODUCTNAME] + " " + _textVariables[TV_VERSIONANDCOMPLEMENT]);
			_textVariables.Add(TV_MESSAGEBOXCAPTION, _commandLineArgs[CMD_PRODUCTNAME]);


			_textVariables.Add(TV_PRODUCTNOTINSTALLED, "The target product " + _commandLineArgs[CMD_PRODUCTNAME] + " is not installed.");
			_textVariables.Add(TV_PRODUCTVERSIONNOTINSTALLED, "The target product version " + _textVariables[TV_PRODUCTTARGET] + " is not installed.");
			_textVariables.Add(TV_WRONGUPGRADETYPE, ("Incorrect upgrade type."));

			_textVariables.Add(TV_SPUPGRADEOLDERSP, ("A newer version of the service pack is already installed."));
			_textVariables.Add(TV_SPUPGRADESAMESP, ("This service pack is already installed."));
			_textVariables.Add(TV_PUPGRADEOLDERP, ("A newer version of the fix pack is already installed."));
			_textVariables.Add(TV_PUPGRADESAMEP, ("This fix pack is already installed."));
			_textVariables.Add(TV_PUPGRADENEWERSP, ("Fix pack cannot be installed on top of a newer Service Pack version."));

			//already creates a string that is passed onto ReallyInstall Message and may be even used by other users
			if (cmdlineArgs[CMD_UPGRADETYPE] == "SP" && (IsKTM || IsDOXiS || IsKTT))
			{
				_textVariables.Add(TV_REALLYINSTALL, "Do you really want to install \n" + _textVariables[TV_PRODUCTNAMEV] + "\nand any required prerequisites?");
			}
			else
			{
				_textVariables.Add(TV_REALLYINSTALL, "Do you really want to install \n" + _textVariables[TV_PRODUCTNAMEV] + "?");
			}

			_textVariables.Add(TV_SETUPSTARTED, "The " + _textVariables[TV_PRODUCTNAMEV] + " has started.");
			_textVariables.Add(TV_SETUPCANCELED, "The " + _textVariables[TV_PRODUCTNAMEV] + " has been canceled.");
			_textVariables.Add(TV_SETUPFINISHED, "The " + _textVariables[TV_PRODUCTNAMEV] + " has been successfully installed.");
		}

		private string returnHelpMessage()
		{
			//create help message
			string exceptionMessage;
			exceptionMessage = "The name of the Windows Patch file (.msp) is not initialized.\n" +
							   "\n" +
							   "Syntax:\n" +
							   " PatchIntaller.exe [/log <filename>] /mspfile <filename> /productname <name-not used currently> /patch <version> /servicepack <version> /ktversion <version> /OEM <name> /upgradetype <type> /language <lang> \n" +
							   "  - /log <filename>: log file. (optional)" +
							   "  - /mspfile <filename>: File name of the applied upgrade.\n" +
							   "  - /productname <name>: Name of the product as it will be used in the title of message boxes. (not used currently)\n" +
							   "  - /OEM <name>: Indicates for which OEM version the upgrade is configured. String must start with these possible values: \"Thin Client Server\", \"QUANODOR\", \"QUANODORAdmin\", \"SER DOXiS\", \"KTM\", \"KTT\" (value must be the same as in .sed file) \n" +
							   "  - /upgradetype <type>: Indicates the upgrade type. \"P\" is for a fix pack ,\"SP\" for a service pack and \"LP\" for a language pack.\n" +
							   "  - /kofaxversion <GaltarixVersion>: 6-digit version of the applied upgrade, not required for language packs: (Ex: 6.0.1.2.0.4567)\n" +
							   "  - /language <lang>: Language required when installing a language pack. Possibilities: cs,es,fr,it,ja,pl,pt-BR,ru,sv-SE,zh-CN";

			return exceptionMessage;		
		}

		#endregion private helper methods

		#region Getter
		/// <summary>
		/// Returns null for an unknown name.
		/// </summary>
		public string GetTextVariable(string variablename)
		{
			string value;
			_textVariables.TryGetValue(variablename, out value);
			return value;
		}

		/// <summary>
		/// Returns null when the argument was not given.
		/// </summary>
		public string GetCmdLineArgs (string argsname)
		{
			string value;
			_commandLineArgs.TryGetValue (argsname, out value);
			return value;
		}
		#endregion Getter
		#region static properties
		//for message box callback
		public static string MessageBoxCaption = string.Empty; 
		#endregion static properties
	}
}
