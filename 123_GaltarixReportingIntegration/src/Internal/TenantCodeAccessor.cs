/*
 * Reads tenant and deployment settings from host application types located by reflection at run
 * time, so the library runs whether or not those assemblies are present. The constructor resolves
 * two types, first in the process and then by loading their assemblies, and caches property and
 * method handles; if either type is missing it stops early, Initialized stays false and every
 * handle stays null. The public getters pass a handle to Execute, which returns the default value,
 * null or false, for a null handle or a failing call, and logs each attempt.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml.XPath;

namespace Galtarix.Reporting.Integration.Internal
{
    internal class TenantCodeAccessor
    {
        private const string CommonAssemblyName = "Agility.Server.Common";
        private const string CoreModelAssemblyName = "Agility.Server.Core.Model";
        private const string ApplicationSettingsClassName = "Agility.Server.Common.Configuration.ApplicationSettings";
        private const string GlobalSettingsClassName = "Agility.Server.Core.Model.GlobalSettings";

        private const string EnvironmentNamePropertyName = "EnvironmentName";
        private const string IsMultitenantDeploymentPropertyName = "IsMultitenantDeployment";
        private const string TenantCodePropertyName = "TenantCode";
        private const string ReportingStagingConnectionStringPropertyNameName = "ReportingStagingConnectionString";

        private const string GetCEBPMConfigurationSettingsMethodName = "GetCEBPMConfigurationSettings";

        private readonly PropertyInfo _environmentNameProperty;
        private readonly PropertyInfo _isMultitenantDeploymentProperty;
        private readonly PropertyInfo _tenantCodeProperty;
        private readonly PropertyInfo _stagingDbConnStringProperty;
        private readonly MethodInfo _getCEBPMConfigurationSettingsMethod;
        private readonly bool _isInitialized;

        public TenantCodeAccessor()
        {
            var applicationSettingsType = GetTypeFromAssembly(ApplicationSettingsClassName, CommonAssemblyName); 
            // Without this type none of the settings can be read, so all handles stay null and
            // Initialized stays false.
            if (applicationSettingsType == null)
            {
                return;
            }

            var globalSettingsType = GetTypeFromAssembly(GlobalSettingsClassName, CoreModelAssemblyName); 
            if (globalSettingsType == null)
            {
                return;
            }

            // ApplicationSettings accessors.
            _environmentNameProperty = GetPropertyFromType(applicationSettingsType, EnvironmentNamePropertyName);
            // Handles are looked up by public name; a missing member gives a null handle, and its
            // getter then returns the default value.
            _isMultitenantDeploymentProperty = GetPropertyFromType(applicationSettingsType, IsMultitenantDeploymentPropertyName);
            _tenantCodeProperty = GetPropertyFromType(applicationSettingsType, TenantCodePropertyName);
            _stagingDbConnStringProperty = GetPropertyFromType(globalSettingsType, ReportingStagingConnectionStringPropertyNameName);

            // GlobalSettings accessors.
            _getCEBPMConfigurationSettingsMethod = GetMethodFromType(globalSettingsType, GetCEBPMConfigurationSettingsMethodName);

            // Set even when some handles are null; it only records that both types were found.
            _isInitialized = true;
        }

        public bool Initialized { get { return _isInitialized; } }

        public string GetEnvironmentName()
        {
            return GetPropertyValue<string>(_environmentNameProperty);
        }

        public bool GetIsMultiTenant()
        {
            return GetPropertyValue<bool>(_isMultitenantDeploymentProperty);
        }

        public string GetTenantCode()
        {
            return GetPropertyValue<string>(_tenantCodeProperty);
        }

        public string GetStagingDbConnString()
        {
            return GetPropertyValue<string>(_stagingDbConnStringProperty);
        }

        /// <summary>
        /// Invokes the static settings method to get an XML string and reads SendDataToTargetServer
        /// from it; true only when the node's text equals "true" ignoring case, false for empty XML
        /// or a missing node.
        /// </summary>
        public bool GetLinkedServersFeatureEnabled()
        {
            var settingsXml = Execute(_getCEBPMConfigurationSettingsMethod, p => (string)p.Invoke(null, null));
            if (string.IsNullOrEmpty(settingsXml))
            {
                return false;
            }

            var xPathDocument = new XPathDocument(new StringReader(settingsXml));
            var xPathNavigator = xPathDocument.CreateNavigator();
            var xPathExpression = xPathNavigator.Compile("/CEBPM_Settings/Common_Settings/ReportingSettings/SendDataToTargetServer");

            var nodeIterator = xPathNavigator.Select(xPathExpression);
            if (!nodeIterator.MoveNext())
            {
                Reporting.Logger.LogWarning(typeof(TenantCodeAccessor), "Cannot find SendDataToTargetServer field in CEBPM_Settings XML");
                return false;
            }

            return string.Equals(nodeIterator.Current.Value, "true", StringComparison.OrdinalIgnoreCase);
        }

        private static T GetPropertyValue<T>(PropertyInfo info)
        {
            // Static property read, so the target object is null.
            return Execute(info, p => (T)p.GetValue(null, null));
        }

        /// <summary>
        /// Wraps every reflective read; a null handle or an exception yields default(TR), so
        /// callers never see reflection errors.
        /// </summary>
        private static TR Execute<T, TR>(T info, Func<T, TR> functor)
            where T : MemberInfo
        {
            TR result = default(TR);
            if (info != null)
            {
                Reporting.Logger.LogInfo(typeof(TenantCodeAccessor), "Executing {0} member", info.Name);
                try
                {
                    result = functor(info);
                    // The staging connection string value is never written to the log.
                    Reporting.Logger.LogInfo(typeof(TenantCodeAccessor), "Retrieved value: {0}", info.Name == ReportingStagingConnectionStringPropertyNameName ? "(hidden)" : result != null ? result.ToString() : "null");
                }
                catch (Exception ex)
                {
                    Reporting.Logger.LogWarning(typeof(TenantCodeAccessor), "Error during getting the value: {0}", ex.ToString());
                }
            }

            return result;
        }

        private static System.Type GetTypeFromAssembly(string typeName, string assemblyName)
        {
            Reporting.Logger.LogInfo(typeof(TenantCodeAccessor), "Trying to load {0} type to access tenant specific methods.", typeName);
            // Type.GetType with a name lacking an assembly qualifier searches only the calling
            // assembly and mscorlib, so the assembly is loaded by name when that fails.
            var type = Type.GetType(typeName);
            if (type == null)
            {
                Reporting.Logger.LogInfo(typeof(TenantCodeAccessor), "There is no such type in the process. Trying to dynamically load the assembly {0}.", assemblyName);
                try
                {
                    type = Assembly.Load(assemblyName).GetType(typeName);
                }
                catch (Exception e)
                {
                    Reporting.Logger.LogWarning(typeof(TenantCodeAccessor), "The assembly is not available. Dynamic load failed with exception: {0}", e.ToString());
                }
            }

            // Null here covers both a failed load and a loaded assembly that lacks the type; the
            // constructor treats null as unavailable.
            if (type == null)
            {
                Reporting.Logger.LogWarning(typeof(TenantCodeAccessor), "Assembly was found, but it does not define required class.");
            }

            return type;
        }

        private static PropertyInfo GetPropertyFromType(System.Type type, string propertyName)
        {
            Reporting.Logger.LogInfo(typeof(TenantCodeAccessor), $"Trying to find property {propertyName}");
            var propertyInfo = type.GetProperty(propertyName);
            Reporting.Logger.LogInfo(typeof(TenantCodeAccessor), $"{propertyName} exists = {propertyInfo != null}");
            return propertyInfo;
        }

        private static MethodInfo GetMethodFromType(System.Type type, string methodName)
        {
            Reporting.Logger.LogInfo(typeof(TenantCodeAccessor), $"Trying to find method {methodName}");
            var methodInfo = type.GetMethod(methodName);
            Reporting.Logger.LogInfo(typeof(TenantCodeAccessor), $"{methodName} exists = {methodInfo != null}");
            return methodInfo;
        }

        /// <summary>
        /// Returns the boxed enum value, or null when Enum.Parse rejects the name.
        /// </summary>
        private static object GetEnumValue(System.Type type, string valueName)
        {
            object value = null;
            Reporting.Logger.LogInfo(typeof(TenantCodeAccessor), $"Trying to find enum value{valueName}");
            try
            {
                value = Enum.Parse(type, valueName);
            }
            catch (ArgumentException)
            {
                Reporting.Logger.LogInfo(typeof(TenantCodeAccessor), "Specified enum value does not exist");
            }

            return value;
        }
    }
}
