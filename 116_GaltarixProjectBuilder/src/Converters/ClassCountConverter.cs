/*
 * Counts document classes in a bound node sequence and returns the count as a string. The
 * converter parameter chooses which classes count: all of them, those set for layout training,
 * those set for content training, or those set for both. The multi-value Convert that bindings
 * call forwards only the first bound value to the single-value overload.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Windows.Data;
using Galtarix.ProjectBuilder.Core.ProjectTree;

namespace Galtarix.ProjectBuilder.Converters
{
    public class ClassCountConverter : IMultiValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // Anything that is not a Node sequence, including null, yields the integer 0, not a
            // string.
            if (!(value is IEnumerable<Node>))
            {
                return 0;
            }

            // Parameter matching is exact and case-sensitive, so an unknown or non-string
            // parameter falls through to 0.
            if (parameter as string == "TOTAL")
            {
                return (value as IEnumerable<Node>).Count(v => v is DocumentClass).ToString();
            }

            if (parameter as string == "LAYOUT")
            {
                // A class counts only if it both can train and is set to train for layout, and
                // other node types are skipped. Example: three classes set to train, one of which
                // cannot, give "2".
                return (value as IEnumerable<Node>).Count(v => v is DocumentClass && (v as DocumentClass).CanTrainForLayoutClassification && (v as DocumentClass).TrainForLayoutClassification).ToString();
            }

            if (parameter as string == "CONTENT")
            {
                return (value as IEnumerable<Node>).Count(v => v is DocumentClass && (v as DocumentClass).CanTrainForContentClassification && (v as DocumentClass).TrainForContentClassification).ToString();
            }

            if (parameter as string == "BOTH")
            {
                // All four flags are required, so this count never exceeds the LAYOUT or CONTENT
                // count.
                return (value as IEnumerable<Node>).Count(v => v is DocumentClass && (v as DocumentClass).CanTrainForLayoutClassification && (v as DocumentClass).CanTrainForContentClassification && (v as DocumentClass).TrainForLayoutClassification && (v as DocumentClass).TrainForContentClassification).ToString();
            }

            return 0;
        }

        public object Convert(object[] values, Type targetType, object parameter, CultureInfo culture)
        {
            // Bound values after the first are ignored, and an empty array gives 0.
            return values.Length >= 1 ? 
                // Since we want to use a multibinding we convert object list from the list  
                // in this case call back the simple Convert
                Convert(values[0], targetType, parameter, culture) :
                0;
        }

        public object[] ConvertBack(object value, Type[] targetTypes, object parameter, CultureInfo culture)
        {
            // Only one-way conversion is supported.
            throw new NotImplementedException();
        }
    }
}
