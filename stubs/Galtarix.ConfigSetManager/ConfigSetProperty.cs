// Stand-in for the maker's configuration-set library Galtarix.ConfigSetManager (not in this tree), which 092 and 108
// import: the list of sets with their groups, objects and property values, and the running view of a set.
using System.ComponentModel;

namespace Galtarix.ConfigSetManager
{
    /// <summary>
    /// One property value of a configuration set, with its default; Overridden when the set holds a value of its
    /// own, Modified when it was edited since the set was loaded. The property grid shows and edits it.
    /// </summary>
    public class ConfigSetProperty : INotifyPropertyChanged
    {
        private string _value;
        private bool _overridden;
        private bool _isReadOnly;

        public event PropertyChangedEventHandler PropertyChanged;

        public string Name { get; set; }
        public string LocalizedName { get; set; }
        public bool Hidden { get; set; }
        public int Index { get; set; }
        public string DependencyPropertyName { get; set; }
        public ConfigSetProperty DependencyProperty { get; set; }
        public string DefaultValue { get; set; }
        public string UndoValue { get; set; }
        public bool Modified { get; set; }

        public string Value
        {
            get { return _value; }
            set
            {
                _value = value;
                OnPropertyChanged("Value");
            }
        }

        public bool Overridden
        {
            get { return _overridden; }
            set
            {
                _overridden = value;
                OnPropertyChanged("Overridden");
            }
        }

        public bool IsReadOnly
        {
            get { return _isReadOnly; }
            set
            {
                _isReadOnly = value;
                OnPropertyChanged("IsReadOnly");
            }
        }

        private void OnPropertyChanged(string propertyName)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
