// Stand-in for the maker's configuration-set library Galtarix.ConfigSetManager (not in this tree), which 092 and 108
// import: the list of sets with their groups, objects and property values, and the running view of a set.
using System;
using System.Collections.Generic;

namespace Galtarix.ConfigSetManager
{
    /// <summary>
    /// A configuration set as the running product uses it, one instance per set name: the default of each setting
    /// and the values that the set overrides.
    /// </summary>
    public class ConfigurationSetRuntimeManager
    {
        private static readonly Dictionary<string, ConfigurationSetRuntimeManager> Instances = new Dictionary<string, ConfigurationSetRuntimeManager>(StringComparer.OrdinalIgnoreCase);
        private readonly Dictionary<string, string> _defaults = new Dictionary<string, string>();
        private readonly Dictionary<string, string> _values = new Dictionary<string, string>();

        private ConfigurationSetRuntimeManager()
        {
        }

        public static ConfigurationSetRuntimeManager GetInstance(string configSetName)
        {
            lock (Instances)
            {
                ConfigurationSetRuntimeManager instance;
                if (!Instances.TryGetValue(configSetName ?? string.Empty, out instance))
                {
                    instance = new ConfigurationSetRuntimeManager();
                    Instances[configSetName ?? string.Empty] = instance;
                }
                return instance;
            }
        }

        public string GetSettingDefault(string groupName, string objectName, string propertyName, int index)
        {
            string value;
            return _defaults.TryGetValue(Key(groupName, objectName, propertyName, index), out value) ? value : null;
        }

        /// <summary>
        /// The set's own value of the setting, else the default given, which the set keeps as the setting's default.
        /// </summary>
        public string GetSettingValue(string groupName, string objectName, string propertyName, int index, string defaultValue)
        {
            var key = Key(groupName, objectName, propertyName, index);
            _defaults[key] = defaultValue;
            string value;
            return _values.TryGetValue(key, out value) ? value : defaultValue;
        }

        /// <summary>
        /// Overrides the setting in this set; null takes the override away.
        /// </summary>
        public void SetSettingValue(string groupName, string objectName, string propertyName, int index, string value)
        {
            var key = Key(groupName, objectName, propertyName, index);
            if (value == null)
                _values.Remove(key);
            else
                _values[key] = value;
        }

        private static string Key(string groupName, string objectName, string propertyName, int index)
        {
            return string.Join("\u001f", groupName, objectName ?? string.Empty, propertyName, index.ToString());
        }
    }
}
