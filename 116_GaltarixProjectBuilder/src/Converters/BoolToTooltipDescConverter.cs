/*
 * Picks a tooltip description for a WPF multi-binding from three boolean inputs. The first input
 * that is true decides the text, and the result stays empty when none is true.
 */
using System;
using System.Globalization;
using System.Windows.Data;
using Galtarix.ProjectBuilder.DocumentSetUI.UserControls;

namespace Galtarix.ProjectBuilder.Converters
{
    public class BoolToTooltipDescConverter : IMultiValueConverter
    {
        public object Convert(object[] values, Type targetType, object parameter, CultureInfo culture)
        {
            string ret = "";

            // Earlier inputs win, so if values[0] and values[1] are both true, only the index-0
            // description is returned. Non-bool entries count as false, and an array shorter than
            // needed throws when indexed.
            if (values[0] is bool && (bool)values[0] == true)
            {
                ret = DocumentsControl_lng.ImportFromSpecificOLDesc;
            }
            else if (values[1] is bool && (bool)values[1] == true)
            {
                ret = DocumentsControl_lng.ImportFromClassificationOLDesc;
            }
            else if (values[2] is bool && (bool)values[2] == true)
            {
                ret = DocumentsControl_lng.ImportFromGenericOLDesc;
            }

            // No flag set gives "" rather than null.
            return ret;
        }

        public object[] ConvertBack(object value, Type[] targetType, object parameter, CultureInfo culture)
        {
            // The binding is one-way only, so pushing a value back throws.
            throw new NotSupportedException("BoolToTooltipDescConverter");
        }
    }
}
