using System;
using System.Globalization;
using System.Windows.Data;
using Fluent;
using Galtarix.ProjectBuilder.Core.Commands;

namespace Galtarix.ProjectBuilder.Converters
{
    /// <summary>
    /// Used for converting Project Builder's simpified <see cref="ImageSize"/> enumeration into the respective Fluent Ribbon <see cref="RibbonControlSize"/> type.
    /// This converter is used when configuring Project Builder's ribbon commands. 
    /// </summary>
    public class ImageSizeToRibbonControlSizeConverter : IValueConverter
    {
        /// <summary>
        /// Turns the app's ImageSize into the Fluent ribbon size; Medium maps to Fluent's Middle.
        /// </summary>
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // Null or another type gives null, which leaves the ribbon control's size to the
            // binding's fallback.
            if (!(value is ImageSize))
            {
                return null;
            }

            var imageSize = (ImageSize)value;
            switch (imageSize)
            {
                case ImageSize.Small:
                    return RibbonControlSize.Small;
                case ImageSize.Medium:
                    return RibbonControlSize.Middle;
                case ImageSize.Large:
                    return RibbonControlSize.Large;
                // An ImageSize value beyond the three listed throws, so a new enum member needs a
                // case here.
                default:
                    throw new ArgumentOutOfRangeException();
            }
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
