/*
 * Combines several bound booleans into one Visibility using the logic named by the converter
 * parameter, AND or OR in any letter case. Any other parameter, or none, collapses the element, as
 * does any value that is not a bool.
 */
using System;
using System.Globalization;
using System.Linq;
using System.Windows;
using System.Windows.Data;

namespace Galtarix.ProjectBuilder.Converters
{
    public class MultiBooleanLogicToVisibilityConverter : IMultiValueConverter
    {
        public virtual object Convert(object[] values, Type targetType, object parameter, CultureInfo culture)
        {
            // A null parameter becomes an empty string, which matches no case.
            var logic = parameter != null ? parameter.ToString().ToUpperInvariant() : string.Empty;

            // only bools are allowed as values, return Collapsed if not 
            if (values.Any(typeVal => !(typeVal is bool)))
            {
                return Visibility.Collapsed;
            }

            // With the values true and false, AND gives Collapsed and OR gives Visible; an empty
            // array gives Visible for AND and Collapsed for OR.
            switch (logic)
            {
                case "AND":
                    if (values.Cast<bool>().All(val => val))
                    {
                        return Visibility.Visible;
                    }
                    break;
                case "OR":
                    if (values.Cast<bool>().Any(val => val))
                    {
                        return Visibility.Visible;
                    }
                    break;
            }
            return Visibility.Collapsed;
        }

        /// <summary>
        /// Both members are virtual, so a subclass can change how the values are combined or
        /// support converting back.
        /// </summary>
        public virtual object[] ConvertBack(object value, Type[] targetType, object parameter, CultureInfo culture)
        {
            throw new NotSupportedException("BooleanLogicMultiConverter");
        }
    }
}
