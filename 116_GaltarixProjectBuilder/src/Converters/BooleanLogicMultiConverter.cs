/*
 * Reduces a set of bound values to one bool, using the operation named by the converter parameter,
 * "AND" or "OR". Any input it cannot evaluate yields false instead of an error.
 */
using System;
using System.Collections;
using System.Globalization;
using System.Linq;
using System.Windows;
using System.Windows.Data;

namespace Galtarix.ProjectBuilder.Converters
{
    public class BooleanLogicMultiConverter : IMultiValueConverter
    {
        public virtual object Convert(object[] values, Type targetType, object parameter, CultureInfo culture)
        {
            // Upper-casing makes "and", "And" and "AND" equivalent.
            var methodUppercase = parameter != null ? parameter.ToString().ToUpperInvariant() : string.Empty;
            if (string.IsNullOrEmpty(methodUppercase))
            {
                return false;
            }

            // One unresolved binding source makes the whole result false, even for OR.
            if (values.Any(v => v == DependencyProperty.UnsetValue))
            {
                return false;
            }

            try
            {
                switch (methodUppercase)
                {
                    case "AND":
                        // AND is true when no value is false, so an empty array gives true.
                        // Example: [true,true] gives true and [true,false] gives false.
                        return !((IEnumerable)values).Cast<bool>().Any(v => !v);
                    case "OR":
                        // OR over an empty array gives false.
                        return ((IEnumerable)values).Cast<bool>().Any(v => v);
                    default:
                        return false;
                }
            }
            catch (Exception)
            {
                // A non-bool value makes Cast throw, which ends here as false. Cast is lazy,
                // though, so OR over [true, "x"] stops at the first true and returns true.
                return false;
            }
        }

        public virtual object[] ConvertBack(object value, Type[] targetType, object parameter, CultureInfo culture)
        { 
            throw new NotSupportedException("BooleanLogicMultiConverter"); 
        }
    }
}
