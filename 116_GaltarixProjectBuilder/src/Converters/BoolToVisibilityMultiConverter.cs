/*
 * Combines bound booleans with AND or OR through the base converter, then turns the single result
 * into a Visibility with BoolToVisibilityConverter.
 */
using System;
using System.Globalization;
using System.Windows;

namespace Galtarix.ProjectBuilder.Converters
{
    public class BoolToVisibilityMultiConverter : BooleanLogicMultiConverter
    {
        public override object Convert(object[] values, Type targetType, object parameter, CultureInfo culture)
        {
            // The base Convert always returns a bool, so this cast holds. A missing or unknown
            // parameter gives false.
            bool value = (bool)base.Convert(values, targetType, parameter, culture);

            var boolToVisibilityconverter = new BoolToVisibilityConverter();
            Visibility visibility = (Visibility)boolToVisibilityconverter.Convert(value, targetType, parameter, culture);
            return visibility;
        }

        public override object[] ConvertBack(object value, Type[] targetType, object parameter, CultureInfo culture)
        { 
            // The converter is one-way, so conversion back throws.
            throw new NotSupportedException("BoolToVisibilityMultiConverter"); 
        }
    }
}
