/*
 * Formats a one-based "current / total" page label from a bound document and page info. It falls
 * back to "- / -" when either value is missing, the document has no pages, or the page index is
 * -1.
 */
using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;

namespace Galtarix.ProjectBuilder.Converters
{
    public class ViewerPageIndexConverter : IMultiValueConverter
    {
        public object Convert(object[] value, System.Type targetType, object parameter, CultureInfo culture)
        {
            if (value[0] == null || value[1] == null || value[0] == DependencyProperty.UnsetValue || value[1] == DependencyProperty.UnsetValue)
                return "- / -";

            var document = (Transformation.Interfaces.IDocument)value[0];
            // Example: PageIndex 0 in a 5-page document yields "1 / 5".
            if (document.Pages.Count == 0 ||  ((Transformation.Interfaces.IPageInfo)value[1]).PageIndex == -1)
                return "- / -";
            return ((Transformation.Interfaces.IPageInfo)value[1]).PageIndex + 1 + " / " + document.Pages.Count;
        }

        public object[] ConvertBack(object value, Type[] targetType, object parameter, CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
