using System;
using System.Globalization;

namespace Galtarix.Transformation.Shared.Extensions
{
    public static class ObjectExtensions
    {
        /// <summary>
        /// Converts with the invariant culture, so "1.5" reads the same on every machine.
        /// </summary>
        public static T ChangeType<T>(this object value)
        {
            return (T)Convert.ChangeType(value, typeof(T), CultureInfo.InvariantCulture);
        }
    }
}
