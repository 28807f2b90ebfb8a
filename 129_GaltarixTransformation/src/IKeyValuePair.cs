/*
 * Contract for a string key with a settable string value and property-change notification.
 */
using System;
using System.ComponentModel;
using System.Linq.Expressions;

namespace Galtarix.Transformation
{
     public interface IKeyValuePair
     {

          string Key { get; }

          string Value { get; set; }

          event PropertyChangedEventHandler PropertyChanged;

          /// <summary>
          /// Takes a lambda expression so a property can be named without a string literal.
          /// </summary>
          void RefreshProperty<T, TP>(Expression<Func<T, TP>> nameExpression);

          void NotifyPropertyChanged(string propertyName);

          /// <summary>
          /// Reports whether the named property was found; the found value comes back through the
          /// out parameter.
          /// </summary>
          bool TryGetValue(string propertyName, out object value);

     }
}
