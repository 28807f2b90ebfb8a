using System;
using System.Globalization;
using System.Windows.Data;
using Galtarix.Cascade.Project;

namespace Galtarix.ProjectBuilder.Converters
{
    /// <summary>
    /// Gives the "Class - " prefix for a classifier label, or an empty string whenever the view,
    /// project or class cannot be found.
    /// </summary>
    public class ClassBenchViewClassNameConverter : IMultiValueConverter
    {
        public object Convert(object[] value, Type targetType, object parameter, CultureInfo culture)
        {
            // validate first parameter
            if (!(value[0] is ICscView))
            {
                return string.Empty;
            }

            // validate second parameter
            if (!(value[1] is CscProject))
            {
                return string.Empty;
            }

            // get the class view
            var cscView = value[0] as ICscView;
            if (cscView == null)
            {
                return string.Empty;
            }

            // get the project object
            var project = value[1] as CscProject;
            if (project == null)
            {
                return string.Empty;
            }

            // a subtree classifier has no class so return an empty string...
            if (cscView.ClassID == -1)
            {
                return string.Empty;
            }

            // get the class by ID
            var cscClass = project.get_ClassByID((value[0] as ICscView).ClassID);
            if (cscClass == null)
            {
                return string.Empty;
            }

            // The separator is appended here, so the label text after it must not add its own.
            return string.Concat(cscClass.Name, " - ");  // label separator
        }

        public object[] ConvertBack(object value, Type[] targetType, object parameter, CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
