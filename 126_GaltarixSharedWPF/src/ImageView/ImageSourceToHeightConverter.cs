/*
 * Binding converter that yields an ImageSource's Height, or 0 for any other value; it supports
 * only one-way conversion.
 */
using System;
using System.Globalization;
using System.Windows.Data;
using System.Windows.Media;

namespace Galtarix.Shared.WPF.ImageView
{
    public class ImageSourceToHeightConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            return value is ImageSource imageSource ? imageSource.Height : 0;
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
