/*
 * Exposes one key/value entry of a document as a bindable object. The key name is fixed at
 * construction. The value is read from and written straight into a mapping DataRow, with change
 * notification only on real changes.
 */
using Galtarix.Shared.WPF;
using System;
using System.Collections.Generic;
using System.Data;

namespace Galtarix.Transformation
{
    public class KeyValuePair : Notifier, IKeyValuePair
    {
        private readonly string _keyName;
        private readonly DataRow _keyValuePairsMappingRow;

        public string Key => _keyName;

        public string Value
        {
            get => (string)_keyValuePairsMappingRow[Constants.Col_KeyValuesMappings_Value];
            set
            {
                // Writes and notifies only when the new value differs, so assigning the same
                // string raises nothing.
                if (Value != value)
                {
                    _keyValuePairsMappingRow[Constants.Col_KeyValuesMappings_Value] = value;
                    OnPropertyChanged(() => Value);
                }
            }
        }

        // user cannot create new KeyValuePair object (only the framework)
        internal KeyValuePair(string keyName, DataRow keyValuePairsMappingRow)
        {
            _keyName = keyName;
            _keyValuePairsMappingRow = keyValuePairsMappingRow;
        }

        /// <summary>
        /// These explicit interface members forward to the base class members of the same name.
        /// </summary>
        void IKeyValuePair.RefreshProperty<T, TP>(System.Linq.Expressions.Expression<Func<T, TP>> nameExpression) => base.RefreshProperty(nameExpression);
        void IKeyValuePair.NotifyPropertyChanged(string propertyName) => base.NotifyPropertyChanged(propertyName);
        bool IKeyValuePair.TryGetValue(string propertyName, out object value) => base.TryGetValue(propertyName, out value);
    }

}
