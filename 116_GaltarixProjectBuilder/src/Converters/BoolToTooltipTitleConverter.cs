/*
 * Picks a tooltip title for a WPF multi-binding from three boolean inputs, checked in order. The
 * first one that is true chooses the title, and the result stays empty when none is.
 */
using System;
using System.Globalization;
using System.Windows.Data;
using Galtarix.ProjectBuilder.DocumentSetUI.UserControls;

namespace Galtarix.ProjectBuilder.Converters
{
    public class BoolToTooltipTitleConverter : IMultiValueConverter
    {
        public object Convert(object[] values, Type targetType, object parameter, CultureInfo culture)
        {
            string ret = "";

            // Priority runs index 0, then 1, then 2, so with values[0] and values[2] both true the
            // index-0 title is used. Entries that are not bool, such as unset sources, are treated
            // as false.
            if (values[0] is bool && (bool)values[0] == true)
            {
                ret = DocumentsControl_lng.ImportFromSpecificOLTitle;
            }
            else if (values[1] is bool && (bool)values[1] == true)
            {
                ret = DocumentsControl_lng.ImportFromClassificationOLTitle;
            }
            else if (values[2] is bool && (bool)values[2] == true)
            {
                ret = DocumentsControl_lng.ImportFromGenericOLTitle;
            }

            // An empty string, never null, is returned when no input is true.
            return ret;
        }

        public object[] ConvertBack(object value, Type[] targetType, object parameter, CultureInfo culture)
        {
            throw new NotSupportedException("BoolToTooltipTitleConverter");
        }
    }
}
