using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;

[assembly: AssemblyVersion("25.0.0.0")]

namespace Galtarix.Transformation.Product
{
    /// <summary>
    /// Configuration types
    /// </summary>
    [Flags]
    public enum ConfigurationTypes
    {
        /// <summary>
        /// Base Configuration
        /// </summary>
        ReducedFeatureList = 0,
        /// <summary>
        /// Server configuration
        /// </summary>
        Server = 0x1,
        /// <summary>
        /// Master configuration service
        /// </summary>
        MasterConfigurationService = 0x2,
        /// <summary>
        /// Includes enterprise features of KTM for Business
        /// </summary>
        FullFeatureList = 0xFFFF
    }

    /// <summary>
    /// Configuration interface
    /// </summary>
    public interface IConfiguration
    {
        /// <summary>
        /// Returns the configuration type
        /// </summary>
        /// <returns>Configuration type</returns>
        ConfigurationTypes GetConfigurationType();

        /// <summary>
        /// Sets the configuration type
        /// </summary>
        /// <param name="value">Configuration type</param>
        void SetConfigurationType(ConfigurationTypes value);
    }

    /// <summary>
    /// License provider factory interface
    /// </summary>
    public interface ILicenseProviderFactory
    {
        /// <summary>
        /// Returns a license provider
        /// </summary>
        /// <param name="param">Parameter(s) needed to take on the right license, default is the installed platform.</param>
        /// <returns>An instance of a prepared license provider</returns>
        ILicenseProvider CreateLicenseProvider(object param);
    }

    /// <summary>
    /// OEM product configuration.
    /// </summary>
    public interface IProductConfiguration
    {
        /// <summary>
        /// Returns the list of enabled features.
        /// </summary>
        /// <returns>List of enabled features.</returns>
        ConfigurationTypes GetProductConfiguration();
    }

    internal class AssemblyResolver
    {
        /// <summary>
        /// An 8-byte token compared as 16 lowercase hex characters.
        /// </summary>
        private const string PUBLIC_KEY_TOKEN = "06e0ab9a933d8226";
        private const string OEM_PRODUCT_DLL = "Galtarix.OEM.Product.dll";

        internal static bool ValidatePublicKeyToken(Assembly assembly)
        {
            if (assembly == null) return false;

            byte[] token = assembly.GetName().GetPublicKeyToken();
			// An unsigned assembly yields an empty token, whose text never equals the constant, so
			// it also fails.
			if (token == null) return false;

            // Each token byte becomes two lowercase hex digits, e.g. bytes 0x0A and 0xFF give
            // "0aff". PUBLIC_KEY_TOKEN must therefore stay lowercase.
            string tokenValue = string.Empty;
            for (int i = 0; i < token.Length; i++)
                tokenValue += string.Format("{0:x2}", token[i]);

            return tokenValue == PUBLIC_KEY_TOKEN;
        }

        internal static Assembly GetOemProductAssembly(string rootPath)
        {
            if (string.IsNullOrEmpty(rootPath)) return null;

            try
            {
                string assemblyName = OEM_PRODUCT_DLL;

                // The empty entry makes Path.Combine look in rootPath itself before its
                // "Transformation" subfolder; the first existing file is loaded.
                var dirList = new List<string>() { string.Empty, "Transformation" };

                foreach (string dir in dirList)
                {
                    string assemblyFile = Path.Combine(rootPath, dir, assemblyName);
                    // Load failures are swallowed and give null, the same as a missing file.
                    if (File.Exists(assemblyFile)) return Assembly.LoadFile(assemblyFile);
                }
            }
            catch (Exception) { }

            return null;
        }

        internal static string GetAssemblyDirectory(Assembly assembly)
        {
            if (assembly == null) return string.Empty;

            string codeBase = assembly.CodeBase;
            UriBuilder uri = new UriBuilder(codeBase);
            string path = Uri.UnescapeDataString(uri.Path);
            return Path.GetDirectoryName(path);
        }

        /// <summary>
        /// A process without a managed entry assembly is allowed. Otherwise both the entry assembly
        /// and this assembly must carry the expected token.
        /// </summary>
        internal static bool AllowExecution()
        {
            Assembly entryAssembly = Assembly.GetEntryAssembly();
            if (entryAssembly == null) return true;

            if (!ValidatePublicKeyToken(entryAssembly)) return false;

            Assembly executingAssembly = Assembly.GetExecutingAssembly();
            if (!ValidatePublicKeyToken(executingAssembly)) return false;

            return true;
        }
    }

    /// <summary>
    /// Product Configuration
    /// </summary>
    public class Configuration : IConfiguration
    {
        /// <summary>
        /// The configuration type is static and written by the constructor, which GetInstance runs
        /// only on first use.
        /// </summary>
        private static IConfiguration _instance;
        private static ConfigurationTypes _configurationType;

        private Configuration()
        {
            // The default is set before the OEM lookup so any failure there leaves
            // ReducedFeatureList.
            _configurationType = ConfigurationTypes.ReducedFeatureList;

            try
            {
                TryToOverwriteDefault();
            }
            catch (Exception) { }
        }

        private void TryToOverwriteDefault()
        {
            // An OEM assembly already loaded in the AppDomain takes precedence over searching the
            // entry assembly's directory. The first whose full name starts with the prefix is
            // used.
            Assembly oemAssembly = GetProductOemFromAppDomain();
            if (oemAssembly != null)
            {
                _configurationType = ConfigurationResolver.GetFeatureListFromOemProduct(oemAssembly);
            }
            else
            {
                // Without an entry assembly the directory is empty, no file is searched and the
                // result is ReducedFeatureList.
                Assembly assembly = AssemblyResolver.GetOemProductAssembly(AssemblyResolver.GetAssemblyDirectory(Assembly.GetEntryAssembly()));
                _configurationType = ConfigurationResolver.GetFeatureListFromOemProduct(assembly);
            }
        }

        /// <summary>
        /// Gets the instance
        /// </summary>
        /// <returns>IConfiguration</returns>
        public static IConfiguration GetInstance()
        {
            return _instance ?? (_instance = new Configuration());
        }

        /// <summary>
        /// Returns the configuration type
        /// </summary>
        /// <returns>Configuration type</returns>
        public ConfigurationTypes GetConfigurationType()
        {
            return _configurationType;
        }

        /// <summary>
        /// Sets the configuration type
        /// </summary>
        /// <param name="value">Configuration type</param>
        public void SetConfigurationType(ConfigurationTypes value)
        {
            // Calls are ignored silently unless AllowExecution passes, so the feature list then
            // stays as resolved at construction.
            var canExecute = AssemblyResolver.AllowExecution();
            if (!canExecute) return;

            _configurationType = value;
        }

        private Assembly GetProductOemFromAppDomain()
        {
            Assembly[] assemblies = AppDomain.CurrentDomain.GetAssemblies();
            foreach (Assembly assembly in assemblies)
            {
                if (assembly.FullName.StartsWith("Galtarix.OEM.Product"))
                    return assembly;
            }
            return null;
        }
    }

    /// <summary>
    /// Configuration provider
    /// </summary>
    public class ConfigurationProvider
    {
        /// <summary>
        /// Initialize with configuration type
        /// </summary>
        /// <param name="value">Configuration type</param>
        public static void Initialize(ConfigurationTypes value)
        {
            Configuration.GetInstance().SetConfigurationType(value);
        }

        /// <summary>
        /// Returns the configuration type
        /// </summary>
        /// <returns>Returns the configuration type</returns>
        public static ConfigurationTypes GetConfigurationType()
        {
            return Configuration.GetInstance().GetConfigurationType();
        }
    }

    internal class ConfigurationResolver
    {
        internal static ConfigurationTypes GetFeatureListFromOemProduct(Assembly assembly)
        {
            // A missing or differently signed OEM assembly never raises the feature list.
            if (assembly == null) return ConfigurationTypes.ReducedFeatureList;
			if (!AssemblyResolver.ValidatePublicKeyToken(assembly)) return ConfigurationTypes.ReducedFeatureList;

            return GetFeatureListFromAssembly(assembly);
        }

        private static bool InterfaceFilter(Type type, object criteria)
        {
            // Types are matched by full name text rather than Type identity, so the interface
            // matches even when the OEM assembly binds to another loaded copy of this assembly.
            return type.ToString().Equals(criteria.ToString());
        }

        internal static ConfigurationTypes GetFeatureListFromAssembly(Assembly assembly)
        {
            Type productConfigType = null;
            TypeFilter typeFilter = new TypeFilter(InterfaceFilter);
            string search = typeof(IProductConfiguration).ToString();
            // A type load failure in GetTypes propagates to the caller. On the constructor path it
            // is caught there and leaves ReducedFeatureList.
            foreach (Type type in assembly.GetTypes())
            {
                Type[] interfaces = type.FindInterfaces(typeFilter, search);
                if (interfaces.Length > 0)
                {
                    // The first implementing type found wins; GetTypes does not promise any order,
                    // so an OEM assembly should hold only one.
                    productConfigType = type;
                    break;
                }
            }

            if (productConfigType == null) return ConfigurationTypes.ReducedFeatureList;

            // The found type needs a public parameterless constructor. The returned value is not
            // checked against the named flags, so any ConfigurationTypes value passes through.
            object config = Activator.CreateInstance(productConfigType);
            MethodInfo getMethod = productConfigType.GetMethod("GetProductConfiguration");
            if (getMethod == null) return ConfigurationTypes.ReducedFeatureList;

            return (ConfigurationTypes)getMethod.Invoke(config, null);
        }
    }

    /// <summary>
    /// License data
    /// </summary>
    public class LicenseData
    {
        public const int EVAL_VOLUME_COUNTER = -1;

        public const int LICID_OLD_PAGE_COUNT = 181;
        public const int LICID_BASE5_FIELDS = 209;
        public const int LICID_BASE_UNLIMITED_FIELDS = 210;
        public const int LICID_KTT_PAGE_COUNT = 208;
        public const int LICID_PROFESSIONAL = 186;
        public const int LICID_CURSIVE_FIELD_RECOGNITION = 197;
        public const int LICID_CHECK_RECOGNITION = 199;
        public const int LICID_INVOICE_ADD_ON = 202;
        public const int LICID_LINE_ITEM_MATCHING = 203;
        public const int LICID_CLARITY = 215;                                // Clarity OCR engine Pages
        /// <summary>
        /// 0x20D is 525.
        /// </summary>
        public const int LICID_TABLE = 0x20D;                                // Table
        public const int LICID_CHECK_LOCATOR_WORLDWIDE = 219;                // Check Locator Worldwide Page Count License
        public const int LICID_CHECK_LOCATOR_HIGH_ACCURACY = 220;            // Check Locator High Accuracy Page Count License
        public const int LICID_CHECK_LOCATOR_USABILITY = 221;                // Check Locator Usability Page Count License
        public const int LICID_CURSIVE_HANDPRINT_RECOGNITION = 222;          // Cursive And Handprint Recognition Page Count
        public const int LICID_FINEREADER_SYSTEM = 13019;                    // Total number of FineReader Engine Pages

        /// <summary>
        /// Shares the value 199 with LICID_CHECK_RECOGNITION.
        /// </summary>
        public const int LICID_AI2_A_CHECK_READER_VOLUME = 199;              // A2iA Check Reader Volume License

        public const int LICID_KEYING_MODULES = 526;                         // desktop keying modules
        public const int LICID_WEB_SERVER = 535;
        public const int LICID_KTM_FOR_FORMS = 561;
        public const int LICID_OLD_AUTO_INDEX_BASE = 520;
        public const int LICID_OLD_UMLIMITED_FIELDS_UPGRADE = 522;

        /// <summary>
        /// Feature ids are case labels in IsFeatureIdLicensed, so two that share a value there
        /// would not compile.
        /// </summary>
        public const int FEATUREID_FineReaderOCR = 15;
        public const int FEATUREID_RecoStarOCR = 30;
        public const int FEATUREID_MixedPrintOCR = 31;
        public const int FEATUREID_FormXtra = 47;
        /// <summary>
        /// 0x237 is 567.
        /// </summary>
        public const int FEATUREID_ClarityOCR = 0x237;

        public const int FEATUREID_TableLoc = 12;
        public const int FEATUREID_InvoiceGroupLoc = 17;
        public const int FEATUREID_AddressEvaluator = 18;
        public const int FEATUREID_AddressLocator = 19;
        public const int FEATUREID_AdvancedZoneLoc = 20;
        public const int FEATUREID_ClassificationLoc = 21;
        public const int FEATUREID_DBEvaluator = 22;
        public const int FEATUREID_DBLocator = 23;
        public const int FEATUREID_InvHeaderLoc = 24;
        public const int FEATUREID_OCREvaluator = 25;
        public const int FEATUREID_FormatLoc = 26;
        public const int FEATUREID_RelationEvaluator = 27;
        public const int FEATUREID_StandardEvaluator = 28;
        public const int FEATUREID_BarcodeLocator = 29;
        public const int FEATUREID_InvoiceEvaluator = 33;
        public const int FEATUREID_VendorLocator = 34;
        public const int FEATUREID_LineItemMatchingLoc = 35;
        public const int FEATUREID_TrainableGroupLoc = 38;
        public const int FEATUREID_TrainableEvaluator = 42;
        public const int FEATUREID_CheckReaderInternational = 48;
        public const int FEATUREID_CheckReaderHighAccuracy = 49;
        public const int FEATUREID_CheckReaderUsabililty = 50;
        public const int FEATUREID_TextContentLoc = 987;
        public const int FEATUREID_A2IAFieldReader = 103;
        public const int FEATUREID_A2IACheckReader = 104;
        public const int FEATUREID_ThemesLocator = 41;
        public const int FEATUREID_NamedEntityLocator = 43;
        public const int FEATUREID_SentimentLocator = 44;
        public const int FEATUREID_SummaryLocator = 45;

        public bool Base5FieldsAvailable;
        public bool BaseUnlimitedFieldsAvailable;
        public bool BaseOldPageCountAvailable;
        public bool ClarityPageCountAvailable;

        public bool CheckLocatorPageCountWorldWide;
        public bool CheckLocatorPageCountHighAccuracy;
        public bool CheckLocatorPageCountUsability;
        public bool FormXtraPageCountAvailable;

        public bool LegacyAutoIndexBase;
        public bool LegacyUnlimitedFieldsUpgrade;

        public bool LocLineItemMatching;
        public bool LocVendor;
        public bool LocTable;
        public bool LocA2iAField;
        public bool LocA2iACheck;

        public bool KeyingModules;
        public bool WebKeyingModules;

        public bool DocumentSeparation;
        public bool ProjectPlanner;
        public bool KtmForForms;

        public string DongleNumber;

        /// <summary>
        /// Unlimited fields come from the new unlimited license, or from the old page-count license
        /// when there is either no legacy auto-index base or the legacy base plus the unlimited
        /// upgrade.
        /// </summary>
        public bool FieldsUnlimited()
        {
            if (BaseUnlimitedFieldsAvailable)
                return true;
            if (!BaseOldPageCountAvailable)
                return false;

            if (!LegacyAutoIndexBase)
                return true;

            return LegacyUnlimitedFieldsUpgrade;
        }

        /// <summary>
        /// With neither new license present but the old page count present, exactly one of
        /// FieldsBase5 and FieldsUnlimited is true, decided by the legacy base and upgrade flags.
        /// </summary>
        public bool FieldsBase5()
        {
            if (Base5FieldsAvailable)
                return true;
            if (!BaseOldPageCountAvailable)
                return false;

            if (!LegacyAutoIndexBase)
                return false;

            return !LegacyUnlimitedFieldsUpgrade;
        }

        public bool IsFeatureIdLicensed(int featureId)
        {
            switch (featureId)
            {
                case FEATUREID_AdvancedZoneLoc:
                case FEATUREID_AddressEvaluator:
                case FEATUREID_AddressLocator:
                case FEATUREID_ClassificationLoc:
                case FEATUREID_DBEvaluator:
                case FEATUREID_DBLocator:
                case FEATUREID_FormatLoc:
                case FEATUREID_InvHeaderLoc:
                case FEATUREID_InvoiceEvaluator:
                case FEATUREID_InvoiceGroupLoc:
                case FEATUREID_OCREvaluator:
                case FEATUREID_RelationEvaluator:
                case FEATUREID_StandardEvaluator:
                case FEATUREID_BarcodeLocator:
                case FEATUREID_TrainableGroupLoc:
                case FEATUREID_TrainableEvaluator:
                case FEATUREID_ThemesLocator:
                case FEATUREID_NamedEntityLocator:
                case FEATUREID_SentimentLocator:
                case FEATUREID_SummaryLocator:
                case FEATUREID_TextContentLoc:
					// Any one of the three base licenses enables every general locator and
					// evaluator listed above.
					return Base5FieldsAvailable || BaseUnlimitedFieldsAvailable || BaseOldPageCountAvailable;
                // LocTable is also set by the invoice add-on.
                case FEATUREID_TableLoc:
                    return LocTable;
                case FEATUREID_VendorLocator:
                    return LocVendor;
                case FEATUREID_LineItemMatchingLoc:
                    return LocLineItemMatching;
                case FEATUREID_FormXtra:
                    return FormXtraPageCountAvailable;
                case FEATUREID_CheckReaderInternational:
                    return CheckLocatorPageCountWorldWide;
                case FEATUREID_CheckReaderHighAccuracy:
                    return CheckLocatorPageCountHighAccuracy;
                case FEATUREID_CheckReaderUsabililty:
                    return CheckLocatorPageCountUsability;
                case FEATUREID_A2IAFieldReader:
                    return LocA2iAField;
                case FEATUREID_A2IACheckReader:
                    return LocA2iACheck;
                case FEATUREID_ClarityOCR:
                    return ClarityPageCountAvailable;
                default:
                    return false;
            }
        }

        /// <summary>
        /// Evaluates if the license system is a evaluation system
        /// </summary>
        /// <param name="licClient">License provider</param>
        /// <param name="volumeIds">Volume ids, which are checked.</param>
        /// <returns>True, if the license system is a real eval system.</returns>
        public static bool IsRealEvalSystem(ILicenseProvider licClient, List<int> volumeIds)
        {
            // An empty volumeIds list with evaluation mode on returns true. Any listed volume that
            // exists means the installed licenses go beyond evaluation.
            if (!licClient.IsEvaluationMode()) return false;
            foreach (var volumeId in volumeIds)
            {
                if (licClient.VolumeLicenseExists(volumeId)) return false;
            }
            return true;
        }

        /// <summary>
        /// Returns the LicenseData
        /// </summary>
        /// <param name="licClient">License provider</param>
        /// <param name="errorMessage">Error message string</param>
        /// <returns>Instance of LicenseData</returns>
        public static LicenseData GetInitializedInstance(ILicenseProvider licClient, out string errorMessage)
        {
            LicenseData licData = new LicenseData();
            errorMessage = string.Empty;

            try
            {
                licData.DongleNumber = licClient.GetSerialNumber();

                // The flags without an initializer are assigned on both branches below. All other
                // flags stay false in a real evaluation system, e.g. Base5, old page count, check
                // and cursive recognition, and KtmForForms.
                bool keyingModules, webKeyingModules, ktmforForms = false, autoIndexBase5 = false, unlimitedFieldsUpgrade = false;
                bool projectPlanner = false, table = false, invoiceAddOn = false, checkRecognition = false, cursiveRecognition = false;
                bool lineItemMatching = false, checkLocatorWW = false, checkLocatorHA = false, checkLocatorUsability = false;
                bool checkHandprintRecognition = false, pageCountAvailable = false, autoIndexBase = false, clarityPageCount, unlimFields;

                bool isRealEvalSystem = licClient.IsRealEvalSystem();

                if(isRealEvalSystem)
                {
                    // A real evaluation system grants these regardless of installed volumes.
                    // FieldsUnlimited then holds through BaseUnlimitedFieldsAvailable alone.
                    unlimFields = table = projectPlanner = invoiceAddOn = lineItemMatching = checkLocatorWW =
                        checkLocatorHA = checkLocatorUsability = checkHandprintRecognition = true;

                    keyingModules = webKeyingModules = true;
                }
                else
                {
                    autoIndexBase5 = IsVolumeLicenseAvailable(licClient, LICID_BASE5_FIELDS);
                    unlimFields = IsVolumeLicenseAvailable(licClient, LICID_BASE_UNLIMITED_FIELDS);
                    table = IsVolumeLicenseAvailable(licClient, LICID_TABLE);
                    projectPlanner = IsVolumeLicenseAvailable(licClient, LICID_PROFESSIONAL);
                    checkRecognition = IsVolumeLicenseAvailable(licClient, LICID_CHECK_RECOGNITION);
                    cursiveRecognition = IsVolumeLicenseAvailable(licClient, LICID_CURSIVE_FIELD_RECOGNITION);
                    invoiceAddOn = IsVolumeLicenseAvailable(licClient, LICID_INVOICE_ADD_ON);
                    lineItemMatching = IsVolumeLicenseAvailable(licClient, LICID_LINE_ITEM_MATCHING);
                    checkLocatorWW = IsVolumeLicenseAvailable(licClient, LICID_CHECK_LOCATOR_WORLDWIDE);
                    checkLocatorHA = IsVolumeLicenseAvailable(licClient, LICID_CHECK_LOCATOR_HIGH_ACCURACY);
                    checkLocatorUsability = IsVolumeLicenseAvailable(licClient, LICID_CHECK_LOCATOR_USABILITY);
                    checkHandprintRecognition = IsVolumeLicenseAvailable(licClient, LICID_CURSIVE_HANDPRINT_RECOGNITION);
                    pageCountAvailable = IsVolumeLicenseAvailable(licClient, LICID_OLD_PAGE_COUNT);

                    keyingModules = licClient.CheckFeatureLicense(LICID_KEYING_MODULES);
                    webKeyingModules = licClient.CheckFeatureLicense(LICID_WEB_SERVER);

                    // A system can be in evaluation mode without being a real evaluation system;
                    // the legacy and forms feature licenses are read only outside evaluation mode.
                    if (!licClient.IsEvaluationMode())
                    {
                        ktmforForms = licClient.CheckFeatureLicense(LICID_KTM_FOR_FORMS);
                        autoIndexBase = licClient.CheckFeatureLicense(LICID_OLD_AUTO_INDEX_BASE);
                        unlimitedFieldsUpgrade = licClient.CheckFeatureLicense(LICID_OLD_UMLIMITED_FIELDS_UPGRADE);
                    }
                }

                // The Clarity volume is always read from the provider, even in a real evaluation
                // system.
                clarityPageCount = IsVolumeLicenseAvailable(licClient, LICID_CLARITY);

                licData.Base5FieldsAvailable = autoIndexBase5;
                licData.BaseUnlimitedFieldsAvailable = unlimFields;
                licData.BaseOldPageCountAvailable = pageCountAvailable;
                licData.ClarityPageCountAvailable = clarityPageCount;

                licData.LegacyAutoIndexBase = autoIndexBase;
                licData.LegacyUnlimitedFieldsUpgrade = unlimitedFieldsUpgrade;

                // The professional license drives both DocumentSeparation and ProjectPlanner.
                licData.DocumentSeparation = projectPlanner;
                licData.LocA2iACheck = checkRecognition;
                licData.LocA2iAField = cursiveRecognition;
                licData.LocLineItemMatching = lineItemMatching;
                // The invoice add-on also enables the table locator. The vendor locator comes only
                // from the invoice add-on.
                licData.LocTable = table || invoiceAddOn;
                licData.LocVendor = invoiceAddOn;

                licData.CheckLocatorPageCountWorldWide = checkLocatorWW;
                licData.CheckLocatorPageCountHighAccuracy = checkLocatorHA;
                licData.CheckLocatorPageCountUsability = checkLocatorUsability;
                // The FormXtra feature is licensed through the cursive and handprint recognition
                // volume.
                licData.FormXtraPageCountAvailable = checkHandprintRecognition;

                licData.KeyingModules = keyingModules;
                licData.WebKeyingModules = webKeyingModules;
                licData.ProjectPlanner = projectPlanner;
                licData.KtmForForms = ktmforForms;
            }
            catch (Exception licenseException)
            {
                // Any provider exception discards the partial data. Callers get null and must read
                // errorMessage.
                errorMessage = licenseException.Message;
                return null;
            }

            return licData;
        }

        /// <summary>
        /// Existence is checked first so GetVolume is never called for an absent id. A volume of
        /// zero or less counts as unavailable.
        /// </summary>
        internal static bool IsVolumeLicenseAvailable(ILicenseProvider licClient, int id)
        {
            if (!licClient.VolumeLicenseExists(id))
                return false;

            return licClient.GetVolume(id) > 0;
        }
    }

    /// <summary>
    /// Interface License Info
    /// </summary>
    public interface ILicenseInfo
    {
        /// <summary>
        /// Gets the serial number of the license dongle.
        /// </summary>
        /// <returns>Serial number</returns>
        string GetSerialNumber();

        /// <summary>
        /// Gets the product code.
        /// </summary>
        /// <returns>Product code</returns>
        string GetProductCode();

        /// <summary>
        /// Get machine id
        /// </summary>
        /// <returns>Machine id</returns>
        string GetMachineId();

        /// <summary>
        /// Checks whether FineReader OCR is set for license.
        /// </summary>
        /// <returns>Bool</returns>
        bool IsFineReaderLicensed();

        /// <summary>
        /// Get A2iA check reader volume
        /// </summary>
        /// <returns>Check reader volume</returns>
        long GetYearlyA2iACheckReaderVolume();

        /// <summary>
        /// Checks whether the current context is in the designer mode
        /// </summary>
        /// <returns>Bool</returns>
        bool IsInDesignMode();

        /// <summary>
        /// Initialize the license information with data from current license system
        /// </summary>
        /// <param name="provider">license provider</param>
        void Initialize(ILicenseProvider provider);

        /// <summary>
        /// Initializes the license information
        /// </summary>
        /// <param name="value">All license information in format: serialNumber;productCode;machineId;checkReaderVolume;designMode;fineReader</param>
        void Initialize(string value);

        /// <summary>
        /// Represent instance as string
        /// </summary>
        /// <returns>All license information in format: serialNumber;productCode;machineId;checkReaderVolume;designMode;fineReader</returns>
        string ToString();
    }

    internal class LicenseInfo : ILicenseInfo
    {
        /// <summary>
        /// All license facts are static, so any Initialize call replaces them for the whole
        /// AppDomain.
        /// </summary>
        private static ILicenseInfo _instance;
        private static String _serialNumber;
        private static String _productCode;
        private static String _machineId;
        private static bool _isFineReaderLicensed;
        private static long _yearlyA2iACheckReaderVolume;
        private static bool _isInDesignMode;

        public static ILicenseInfo GetInstance()
        {
            return _instance ?? (_instance = new LicenseInfo());
        }

        public string GetSerialNumber()
        {
            return _serialNumber;
        }

        public string GetProductCode()
        {
            return _productCode;
        }

        public string GetMachineId()
        {
            return _machineId;
        }

        public bool IsFineReaderLicensed()
        {
            return _isFineReaderLicensed;
        }

        public long GetYearlyA2iACheckReaderVolume()
        {
            return _yearlyA2iACheckReaderVolume;
        }

        public bool IsInDesignMode()
        {
            return _isInDesignMode;
        }

        /// <summary>
        /// This hides object.ToString, so it runs only through a LicenseInfo or ILicenseInfo
        /// reference; through an object reference the default type name comes back. Booleans are
        /// written as 0 or 1, e.g. "SN;PC;MID;12000;0;1".
        /// </summary>
        public new string ToString()
        {
            StringBuilder licDetails = new StringBuilder();
            licDetails.Append(_serialNumber + ";");
            licDetails.Append(_productCode + ";");
            licDetails.Append(_machineId + ";");
            licDetails.Append(string.Format("{0};", _yearlyA2iACheckReaderVolume));
            licDetails.Append(string.Format("{0};", Convert.ToByte(_isInDesignMode)));
            licDetails.Append(string.Format("{0}", Convert.ToByte(_isFineReaderLicensed)));
            return licDetails.ToString();
        }

        public void Initialize(string value)
        {
            var canExecute = AssemblyResolver.AllowExecution();
            if (!canExecute) return;

            // This reverses ToString. Fields are assigned in order until the parts run out, and
            // missing trailing fields keep their previous values. A null value throws, and an
            // empty string sets only the serial, to empty.
            string[] licDetailed = value.Split(new[] { ';' });
            if (licDetailed.Length >= 1) _serialNumber = licDetailed[0];
            if (licDetailed.Length >= 2) _productCode = licDetailed[1];
            if (licDetailed.Length >= 3) _machineId = licDetailed[2];
            // A non-numeric fourth field makes Convert.ToInt64 throw after the first three fields
            // are already stored. A serial containing ';' shifts every later field.
            if (licDetailed.Length >= 4) _yearlyA2iACheckReaderVolume = Convert.ToInt64(licDetailed[3]);
            // Only the exact text "1" counts as true; "true" or "01" read as false.
            if (licDetailed.Length >= 5) _isInDesignMode = licDetailed[4].Equals("1");
            if (licDetailed.Length >= 6) _isFineReaderLicensed = (licDetailed[5].Equals("1"));
        }

        public void Initialize(ILicenseProvider provider)
        {
            // A provider from an assembly without the expected token is silently ignored, and
            // every license fact keeps its previous value.
            if (!AssemblyResolver.ValidatePublicKeyToken(provider.GetType().Assembly)) return;

            _serialNumber = provider.GetSerialNumber();
            _productCode = provider.GetProductCode();
            _machineId = provider.GetMachineId();
            _isFineReaderLicensed = provider.CheckFeatureLicense(LicenseData.LICID_FINEREADER_SYSTEM);
            bool isPeriodicVolumeLicensed = provider.IsEvaluationMode();
            bool hasLicense = provider.VolumeLicenseExists(LicenseData.LICID_CHECK_RECOGNITION);
            long period = provider.GetPeriodicVolumeTime(LicenseData.LICID_CHECK_RECOGNITION);
            long volume = provider.GetPeriodicVolumeMax(LicenseData.LICID_CHECK_RECOGNITION);
            _yearlyA2iACheckReaderVolume = GetA2iACheckReaderVolume(isPeriodicVolumeLicensed, hasLicense, period, volume);
            _isInDesignMode = LicenseInfoResolver.InDesignMode(Assembly.GetEntryAssembly());
        }

        /// <summary>
        /// Defaults are set first so a missing OEM assembly or provider, or any failure while
        /// reading it, leaves empty strings, false and 0.
        /// </summary>
        private LicenseInfo() {
            _productCode = String.Empty;
            _serialNumber = String.Empty;
            _machineId = String.Empty;
            _isFineReaderLicensed = false;
            _isInDesignMode = LicenseInfoResolver.InDesignMode(Assembly.GetEntryAssembly());
            _yearlyA2iACheckReaderVolume = 0;

            try
            {
                TryToOverwriteDefaults();
            }
            catch (Exception) { }
        }

        private void TryToOverwriteDefaults()
        {
            // Only the entry assembly's directory is searched here, unlike Configuration, which
            // also looks in the AppDomain.
            Assembly oemAssembly = AssemblyResolver.GetOemProductAssembly(AssemblyResolver.GetAssemblyDirectory(Assembly.GetEntryAssembly()));
            ILicenseProvider licClient = LicenseInfoResolver.GetLicenseProviderFromOemProduct(oemAssembly);
            if (licClient == null) return;

            try { Initialize(licClient); }
            catch (Exception) { }
        }

        /// <summary>
        /// Evaluation mode yields 0, and so does a negative or zero volume with period 3. No check
        /// recognition license, or a period other than 2 or 3, yields Int64.MaxValue. Period 2
        /// multiplies by 12, e.g. volume 1000 gives 12000; the product is unchecked, so a volume
        /// above Int64.MaxValue / 12 wraps.
        /// </summary>
        internal static long GetA2iACheckReaderVolume(bool evaluationMode, bool hasLicense, long period, long volume)
        {
            long yearlyAIVolume = Int64.MaxValue;

            if (evaluationMode)
            {
                yearlyAIVolume = 0;
            }
            else if (hasLicense)
            {
                if (period == 2) yearlyAIVolume = (volume * 12);
                else if (period == 3) yearlyAIVolume = volume;
            }

            return yearlyAIVolume;
        }
    }

    /// <summary>
    /// Factory for receiving a license provider
    /// </summary>
    public class LicenseProvider
    {
        private static LicenseProvider _instance;
        private ILicenseProvider _licenseProvider;

        /// <summary>
        /// Returns the instance, if there is no one, a new one will be created.
        /// </summary>
        /// <returns>Instance</returns>
        public static LicenseProvider Instance => _instance ?? (_instance = new LicenseProvider());

        /// <summary>
        /// Gets the set license provider instance
        /// </summary>
        /// <returns>license provider instance</returns>
        internal ILicenseProvider WrappedLicenseProvider {
            get
            {
                // Until a provider is set via LicenseInfoProvider.Initialize, volume checks that
                // are not cancelled, and every charge, throw here.
                if (_licenseProvider == null)
                {
                    throw new InvalidOperationException("License provider not set.");
                }
                return _licenseProvider;
            }
            set { _licenseProvider = value; } }

        /// <summary>
        /// Represents the method for the checking volume availability.
        /// </summary>
        /// <param name="sender">Sender.</param>
        /// <param name="e">Event arguments.</param>
        public delegate void VolumeAvailabilityCheckedEventHandler(Object sender, VolumeAvailabilityCheckedEventArgs e);

        /// <summary>
        /// Occurs if license volume is checked.
        /// </summary>
        public event VolumeAvailabilityCheckedEventHandler VolumeAvailabilityChecked;

        /// <summary>
        /// Returns the license volume availability.
        /// </summary>
        /// <param name="volumeId">Volume identifier which will be checked.</param>
        /// <returns>Returns tuple of the volume availability and requests for deferring the license charge.</returns>
        public (bool isAvailable, bool deferCharge) IsVolumeAvailable(int volumeId)
        {
            // Handlers run before the provider is queried. If one sets Cancel, the provider is
            // never touched and (false, true) is returned, so this does not throw even when no
            // provider has been set.
            var args = new VolumeAvailabilityCheckedEventArgs(volumeId);
            OnVolumeAvailabilityChecked(args);
            var availability = false;
            if (!args.Cancel)
            {
                availability = WrappedLicenseProvider.GetVolume(volumeId) > 0;
            }
            return (availability, args.Cancel);
        }

        /// <summary>
        /// Forces to charge the license volume.
        /// </summary>
        /// <param name="volumeId">Volume identifier.</param>
        /// <param name="useVolume">Use volume value.</param>
        public void ChargeVolume(int volumeId, long useVolume)
        {
            // The system error code returned by the provider is discarded.
            WrappedLicenseProvider.UseVolumeLicense(volumeId, useVolume);
        }

        /// <summary>
        /// Triggers the <see cref="VolumeAvailabilityChecked"/> event.
        /// </summary>
        /// <param name="e">Event arguments.</param>
        private void OnVolumeAvailabilityChecked(VolumeAvailabilityCheckedEventArgs e)
        {
            VolumeAvailabilityChecked?.Invoke(this, e);
        }
    }

    /// <summary>
    /// Event arguments for the check volume availability event.
    /// </summary>
    public class VolumeAvailabilityCheckedEventArgs : EventArgs
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="VolumeAvailabilityCheckedEventArgs"/> class.
        /// </summary>
        /// <param name="volumeId">The volume identifier to check for.</param>
        public VolumeAvailabilityCheckedEventArgs(long volumeId)
        {
            Cancel = false;
            VolumeId = volumeId;
        }

        /// <summary>
        /// Gets or sets a value indicating whether the volume availability state has to be returned.
        /// </summary>
        /// <value>
        /// Returns true, if the event handling determines if the license volume has to be charged immediately.
        /// </value>
        public bool Cancel { get; set; }

        /// <summary>
        /// Gets the volume identifier.
        /// </summary>
        /// <value>
        /// Returns the volume identifier.
        /// </value>
        public long VolumeId { get; }
    }

    /// <summary>
    /// Represents a license information provider.
    /// </summary>
    public class LicenseInfoProvider
    {
        public static new string ToString()
        {
            return LicenseInfo.GetInstance().ToString();
        }

        public static void Initialize(string value)
        {
            LicenseInfo.GetInstance().Initialize(value);
        }

        /// <summary>
        /// Initializes the license information provider.
        /// <para/>
        /// In the case of using a service based license system, the <see cref="LicenseProvider.VolumeAvailabilityChecked"/> event will be used.
        /// </summary>
        /// <param name="provider">Instance of a license provider.</param>
        public static void Initialize(ILicenseProvider provider)
        {
            // The wrapped provider is stored before LicenseInfo validates the provider's signing
            // token, so volume checks and charges use it even when the license facts below are
            // rejected.
            LicenseProvider.Instance.WrappedLicenseProvider = provider;
            LicenseInfo.GetInstance().Initialize(provider);
        }

        public static bool IsFineReaderLicensed()
        {
            return LicenseInfo.GetInstance().IsFineReaderLicensed();
        }

        public static bool IsInDesignMode()
        {
            return LicenseInfo.GetInstance().IsInDesignMode();
        }

        public static string GetSerialNumber()
        {
            return LicenseInfo.GetInstance().GetSerialNumber();
        }

        public static string GetProductCode()
        {
            return LicenseInfo.GetInstance().GetProductCode();
        }

        public static string GetMachineId()
        {
            return LicenseInfo.GetInstance().GetMachineId();
        }

        public static long GetYearlyA2iACheckReaderVolume()
        {
            return LicenseInfo.GetInstance().GetYearlyA2iACheckReaderVolume();
        }
    }

    internal class LicenseInfoResolver
    {
        private static bool InterfaceFilter(Type type, object criteria)
        {
            return type.ToString().Equals(criteria.ToString());
        }

        internal static ILicenseProvider GetLicenseProviderFromOemProduct(Assembly assembly)
        {
            if (assembly == null) return null;

            try
            {
                Type licenseProviderType = null;
                TypeFilter typeFilter = new TypeFilter(InterfaceFilter);
                string search = typeof(ILicenseProviderFactory).ToString();
                foreach (Type type in assembly.GetTypes())
                {
                    Type[] interfaces = type.FindInterfaces(typeFilter, search);
                    if (interfaces.Length > 0)
                    {
                        licenseProviderType = type;
                        break;
                    }
                }

                if (licenseProviderType == null) return null;

                object activator = Activator.CreateInstance(licenseProviderType);
                MethodInfo createMethod = licenseProviderType.GetMethod("CreateLicenseProvider");
                if (createMethod == null) return null;

                // Passing null asks the factory for the default installed platform. A result that
                // is not an ILicenseProvider, like any other failure here, ends in null.
                return (ILicenseProvider)createMethod.Invoke(activator, new object[] { null });
            }
            catch (Exception) { }

            return null;
        }

        internal static bool InDesignMode(Assembly assembly)
        {
            if (assembly == null) return false;

            // Design mode needs both an entry assembly whose display name starts with the prefix
            // and the expected signing token.
            return (assembly.ToString().StartsWith("Galtarix.ProjectBuilder")) &&
                   (AssemblyResolver.ValidatePublicKeyToken(assembly));
        }
    }

    /// <summary>
    /// License provider
    /// </summary>
    public interface ILicenseProvider : IDisposable
    {
        /// <summary>
        /// Initializes the FineReader license and all the license for other facilities.
        /// </summary>
        /// <param name="errorMessage">Error message</param>
        /// <returns>True/False</returns>
        bool Initialize(out string errorMessage);
        bool VolumeLicenseExists(int volumeId);
        long GetVolume(int volumeId);

        /// <summary>
        /// Uses a volume license
        /// </summary>
        /// <param name="volumeId">Volume Id</param>
        /// <param name="useVolume">Amount of volume to use</param>
        /// <returns>System error code</returns>
        long UseVolumeLicense(int volumeId, long useVolume);

        /// <summary>
        /// Check if a feature is made available. This also checks Check Locator, OCR, etc
        /// </summary>
        /// <param name="licenseId"></param>
        /// <returns></returns>
        bool CheckFeatureLicense(int licenseId);
        string GetSerialNumber();
        string GetProductCode();
        string GetMachineId();

        /// <summary>
        /// Checks whether a license system is on evaluation mode
        /// </summary>
        /// <returns>True/False</returns>
        bool IsEvaluationMode();

        /// <summary>
        /// Verifies whether eval-only license is installed in current the system (evaluation-only)
        /// </summary>
        /// <returns>True/False</returns>
        bool IsRealEvalSystem();
        long GetPeriodicVolumeTime(int id);
        long GetPeriodicVolumeMax(int id);

        /// <summary>
        /// Re-render all the license state out
        /// </summary>
        /// <param name="errorMessage">Error message</param>
        /// <returns></returns>
        LicenseData GetLicenseData(out string errorMessage);
        LicenseProviderType LicenseProviderType { get; }

        /// <summary>
        /// Checks the background thread for the exception and raises the exception on the main thread.
        /// </summary>
        void CheckForBackgroundException();
    }

    /// <summary>
    /// Available types of license providers
    /// </summary>
    public enum LicenseProviderType
    {
        /// <summary>
        /// SAL-provider
        /// </summary>
        Sal,
        /// <summary>
        /// Dev-provider
        /// </summary>
        Dev,
        /// <summary>
        /// License-Client-provider
        /// </summary>
        Kc,
        /// <summary>
        /// Provider of the capture platform's own licence (the designer's licence dialog reads the
        /// platform's title for it)
        /// </summary>
        Widc
    }
}
