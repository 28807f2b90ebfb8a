/*
 * Maps a boolean to a brush: green for true, red for false. The colors come from application
 * resources keyed "Colors.Green" and "Colors.Red" when present, and from the built-in Colors
 * otherwise.
 */
using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;
using System.Windows.Media;

namespace Galtarix.ProjectBuilder.Converters
{
    /// <summary>
    /// Converter that converts a boolean to a color for validating or not.
    /// </summary>
    public class BooleanToLicenseColorConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // Convert.ToBoolean also accepts convertible values such as "True". A null value gives
            // false, so null shows red.
            var ret = System.Convert.ToBoolean(value, culture);
            var green = GetColorResource("Colors.Green", Colors.Green);
            var red = GetColorResource("Colors.Red", Colors.Red);

            // A new brush is built on every call.
            return new SolidColorBrush { Color = ret ? green : red };
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// The lookup goes through Application.Current, so an application must be running. Any
        /// resource found under the key must be a Color, or the cast throws.
        /// </summary>
        private static Color GetColorResource(object resourceKey, Color defaultColor)
        {
            var obj = Application.Current.TryFindResource(resourceKey);

            return obj != null ? (Color)obj : defaultColor;
        }
    }
}
