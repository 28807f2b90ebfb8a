/*
 * Shortens a long path for display by keeping its root and as many trailing parts as fit within
 * MaxLength, with "..." standing for the dropped middle.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Windows;
using System.Windows.Data;

namespace Galtarix.ProjectBuilder.Converters
{
    public class TruncatePathConverter : DependencyObject, IValueConverter
    {
		/// <summary>
		/// Registered as a dependency property with a default of 100 characters, so MaxLength can
		/// be set or bound on the converter instance in XAML.
		/// </summary>
		public static readonly DependencyProperty MaxLengthProperty =
          DependencyProperty.Register("MaxLength", typeof(int), typeof(TruncatePathConverter), new PropertyMetadata(100));

        public int MaxLength
        {
            get { return (int)GetValue(MaxLengthProperty); }
            set { SetValue(MaxLengthProperty, value); }
        }

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            string resultStr = value.ToString();
            // Strings of at most MaxLength characters are returned unchanged.
            if (resultStr.Length > MaxLength)
            {
                string fullPathStr = System.IO.Path.GetFullPath(resultStr);
                string rootStr = System.IO.Path.GetPathRoot(resultStr);

                List<string> pathParts = new List<string>(fullPathStr.Split(System.IO.Path.DirectorySeparatorChar));
                // Remove since it is rootStr
                pathParts.RemoveAt(0);
                // partIndex starts at the parent of the last part. The loop prepends one parent at
                // a time and keeps the previous candidate, which is returned if the last prepend
                // overshoots MaxLength. With MaxLength 20, C:\aaa\bbbbbb\cccc\file.txt first gives
                // C:\...\file.txt, then C:\...\cccc\file.txt at exactly 20 characters, which is
                // kept.
                int partIndex = pathParts.Count - 2;
                string dir = pathParts[pathParts.Count - 1];

                string shortPathStr = rootStr + "..." + System.IO.Path.DirectorySeparatorChar + dir;
                string savedShortPathStr = shortPathStr;
                while (shortPathStr.Length < MaxLength && partIndex >= 0)
                {
                    savedShortPathStr = shortPathStr;
                    dir = pathParts[partIndex] + System.IO.Path.DirectorySeparatorChar + dir;
                    shortPathStr = rootStr + "..." + System.IO.Path.DirectorySeparatorChar + dir;

                    partIndex--;
                }

                // If the root plus the last part is already longer than MaxLength, the loop never
                // runs and that over-long string is returned.
                if (shortPathStr.Length > MaxLength)
                {
                    return savedShortPathStr;
                }
                return shortPathStr;
            }
            return resultStr;
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
