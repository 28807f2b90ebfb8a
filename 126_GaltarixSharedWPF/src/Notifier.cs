using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq.Expressions;

namespace Galtarix.Shared.WPF
{
    /// <summary>
    /// Base of bindable objects: property values are kept by property name, and a change raises
    /// PropertyChanged with that name. The name is taken from a lambda such as () => Title.
    /// </summary>
    public abstract class Notifier : INotifyPropertyChanged
    {
        private readonly Dictionary<string, object> _values = new Dictionary<string, object>();

        public event PropertyChangedEventHandler PropertyChanged;

        protected T GetValue<T>(Expression<Func<T>> property)
        {
            object value;
            return TryGetValue(GetPropertyName(property), out value) && value is T ? (T)value : default(T);
        }

        /// <summary>
        /// Stores the value and notifies, unless the stored value is equal.
        /// </summary>
        protected void SetValue<T>(Expression<Func<T>> property, T value)
        {
            var name = GetPropertyName(property);
            object old;
            if (_values.TryGetValue(name, out old) && Equals(old, value))
            {
                return;
            }

            _values[name] = value;
            NotifyPropertyChanged(name);
        }

        protected bool TryGetValue(string propertyName, out object value)
        {
            return _values.TryGetValue(propertyName, out value);
        }

        protected void OnPropertyChanged<T>(Expression<Func<T>> property)
        {
            NotifyPropertyChanged(GetPropertyName(property));
        }

        /// <summary>
        /// Notifies a change of the property that the lambda names, such as (Document d) => d.Filename.
        /// </summary>
        public void RefreshProperty<T, TP>(Expression<Func<T, TP>> nameExpression)
        {
            var body = nameExpression.Body as UnaryExpression;
            NotifyPropertyChanged(((MemberExpression)(body != null ? body.Operand : nameExpression.Body)).Member.Name);
        }

        protected void NotifyPropertyChanged(string propertyName)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }

        private static string GetPropertyName<T>(Expression<Func<T>> property)
        {
            var body = property.Body as UnaryExpression;
            return ((MemberExpression)(body != null ? body.Operand : property.Body)).Member.Name;
        }
    }
}
