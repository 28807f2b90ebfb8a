/*
 * Returns the first attribute of type T on the property, inherited ones included, or null when
 * none is present.
 */
using System.Linq;
using System.Reflection;

namespace Galtarix.Transformation.Shared.CommandLine.Extensions
{
    public static class PropertyInfoExtensions
    {
        public static T Get<T>(this PropertyInfo propertyInfo) where T : class
        {
            return propertyInfo.GetCustomAttributes(true).OfType<T>().FirstOrDefault();
        }
    }
}
