/*
 * Converts a ProjectBuilderTypes value into a WPF Visibility, collapsing the bound element only
 * for Scripting and showing it otherwise.
 */
namespace Galtarix.ProjectBuilder.Converters
{
    using System;
    using System.Globalization;
    using System.Windows;
    using System.Windows.Data;
    using Galtarix.OEM;

    public class ProjectBuilderTypeToVisibilityConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            ProjectBuilderTypes types;
            // A failed cast, such as from null or a value of another type, returns Visible instead
            // of throwing.
            try
            {
                types = (ProjectBuilderTypes)value;
            }
            catch (Exception)
            {
                return Visibility.Visible;
            }
            switch (types)
            {
                case ProjectBuilderTypes.Scripting:
                    return Visibility.Collapsed;

                case ProjectBuilderTypes.Transformations:
                    return Visibility.Visible;
            }
            // Enum values not handled above also end up Visible.
            return Visibility.Visible;
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // Converting back always throws, so bindings using this converter must be one-way.
            throw new NotSupportedException("ProjectBuilderTypeToVisibilityConverter");
        }
    }
}
