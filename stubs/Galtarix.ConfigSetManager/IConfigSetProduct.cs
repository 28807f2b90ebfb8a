// Stand-in for the maker's configuration-set library Galtarix.ConfigSetManager (not in this tree), which 092 and 108
// import: the list of sets with their groups, objects and property values, and the running view of a set.
using System;
using System.Collections.Generic;

namespace Galtarix.ConfigSetManager
{
    /// <summary>
    /// The product whose settings the configuration sets hold: its settings groups, their named objects (each with
    /// the number of indexed copies of its properties) and properties, the current values, and its help.
    /// PropertyEdit and PropertyReset let the product check or adjust a value that the user changed.
    /// </summary>
    public interface IConfigSetProduct
    {
        /// <summary>Name and display name of each settings group.</summary>
        IEnumerable<Tuple<string, string>> GetSettingGroups();

        /// <summary>Name, display name and number of indexed copies of each named object of a group.</summary>
        List<Tuple<string, string, int>> GetNamedObjects(string groupName);

        List<ProductPropertyInfo> GetPropertyNames(string groupName);

        string GetSettingValue(ConfigSetSetting setting);

        void SetSettingValue(ConfigSetSetting setting, string value);

        string PropertyEdit(string groupName, string objectName, int index, string propertyName, string value, ConfigSetGroup group);

        void PropertyReset(string groupName, string objectName, int index, string propertyName, string value, ConfigSetGroup group);

        void ShowHelp(HelpTopicIds topic);
    }
}
