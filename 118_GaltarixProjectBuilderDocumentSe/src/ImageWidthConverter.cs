/*
 * Computes how wide a bitmap appears once it is rotated, for use in a multi-binding. Size comes
 * from values[0] if it is a BitmapSource, or defaults to 70x100. Rotation comes from values[1] and
 * an extra offset from the converter parameter. Rotations of 0 or 180 degrees give the width, all
 * others the height, and the offset is added to that. The result is a GridLength or a double,
 * depending on the binding's target type.
 */
using System;
using System.Globalization;
using System.Windows.Data;
using System.Windows.Media.Imaging;
using System.Windows.Interop;
using System.Windows;

namespace Galtarix.ProjectBuilder.DocumentSetUI
{
    /// <summary>
    /// Converts an image source and a rotation to the width the image takes up.
    /// </summary>
    public class ImageWidthConverter : IMultiValueConverter
    {
        public object Convert(object[] values, System.Type targetType, object parameter, CultureInfo culture)
        {
            // Converts an imagesource and assumed ListBoxItemDirection to an image width.
            double w = 70;
            double h = 100;
            double rot = 0;
            if (values[0] is InteropBitmap)
            {
                InteropBitmap ip = null;
                ip = (InteropBitmap)values[0];
                w = ip.Width;
                h = ip.Height;
            }
            else if (values[0] is BitmapSource)
            {
                BitmapSource bs = (BitmapSource)values[0];
                w = bs.Width;
                h = bs.Height;
            }

            if (values[1] is double)
            {
                rot = (double)values[1];
            }

            // apply rotation.
            double rotOffset = 0;
            if (parameter != null)
            {
                // If the parameter does not parse, TryParse sets the offset to 0.
                double.TryParse(parameter.ToString(), out rotOffset);
            }

            while (rot < 0) rot += 360;
            while (rot >= 360) rot -= 360;

            // Truncation decides the case: -90 normalizes to 270 and uses the height, while 180.7
            // truncates to 180 and uses the width.
            int normalizedRotation = (int)rot;
            double tmp;
            if (normalizedRotation == 0 || normalizedRotation == 180)
            {
                tmp = w + rotOffset;
            }
            else
            {
                tmp = h + rotOffset;
            }

            if (targetType.Equals(typeof(GridLength)))
            {
                GridLength gl = new System.Windows.GridLength(tmp);
                return gl;
            }
            else if (targetType.Equals(typeof(double)))
            {
                return tmp;
            }
            // Target types other than GridLength or double get null.
            return null;
        }

        public object[] ConvertBack(object value, System.Type[] targetTypes, object parameter,
                                    System.Globalization.CultureInfo culture)
        {
            // we don't use this function.
            throw new NotImplementedException();
        }
    }
}
