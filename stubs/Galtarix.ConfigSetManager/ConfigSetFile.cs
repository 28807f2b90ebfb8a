// Stand-in for the maker's configuration-set library Galtarix.ConfigSetManager (not in this tree), which 092 and 108
// import: the list of sets with their groups, objects and property values, and the running view of a set.
using System.Collections.Generic;
using System.ComponentModel;

namespace Galtarix.ConfigSetManager
{
    /// <summary>
    /// Asks the owner of a configuration set whether a property's new value is valid: an error text, or null.
    /// </summary>
    public delegate string ConfigSetValidatingHandler(object sender, string propertyName);

    /// <summary>
    /// A configuration set: its name, description and settings groups. A set needs a name; whatever else makes a
    /// value invalid (such as a name that another set has) its owner answers through Validating.
    /// </summary>
    public class ConfigSetFile : INotifyPropertyChanged, IDataErrorInfo
    {
        private const string NameMissing = "A configuration set needs a name.";
        private string _name;
        private string _description;
        private bool _isActive;

        public event PropertyChangedEventHandler PropertyChanged;

        public event ConfigSetValidatingHandler Validating;

        public List<ConfigSetGroup> Groups { get; set; }

        public string Name
        {
            get { return _name; }
            set
            {
                _name = value;
                OnPropertyChanged("Name");
            }
        }

        public string Description
        {
            get { return _description; }
            set
            {
                _description = value;
                OnPropertyChanged("Description");
            }
        }

        public bool IsActive
        {
            get { return _isActive; }
            set
            {
                _isActive = value;
                OnPropertyChanged("IsActive");
            }
        }

        public bool IsValid
        {
            get { return this["Name"] == null; }
        }

        public string this[string columnName]
        {
            get
            {
                if (columnName == "Name" && string.IsNullOrWhiteSpace(Name))
                    return NameMissing;
                var validating = Validating;
                return validating == null ? null : validating(this, columnName);
            }
        }

        public string Error
        {
            get { return this["Name"]; }
        }

        private void OnPropertyChanged(string propertyName)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
