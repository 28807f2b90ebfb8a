/*
 * Decides whether a document set's pin button shows as pinned, from a two-value multi-binding:
 * values[0] is the open flag and values[1] is the document set.
 */
using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;
using Galtarix.ProjectBuilder.Core.ViewModels.Documents;
using Galtarix.ProjectBuilder.Core.ViewModels.Documents.Interfaces;

namespace Galtarix.ProjectBuilder.Converters
{
    public class PinButtonStateConverter : IMultiValueConverter
    {
        public object Convert(object[] values, Type targetType, object parameter, CultureInfo culture)
        {
            if (values.GetLength(0) != 2)
            {
                throw new ArgumentException("Must receive 2 parameters");
            }

            bool isOpen = (bool)values[0];

            // While the document set binding has no value yet, the button is shown unpinned.
            if (values[1] == DependencyProperty.UnsetValue)
            {
                return false;
            }

            var documentSet = values[1] as IDocumentSetViewModel;
            bool isSelectedSet = false;
            bool keepDocSetsExpanded = false;
            if (documentSet != null)
            {
                isSelectedSet = documentSet.IsSelection;
                keepDocSetsExpanded = documentSet.KeepDocSetsExpanded;
                // Dummy sets, and new-sample sets not yet converted, are never shown pinned,
                // whatever the other flags say.
                if (documentSet.IsDummy)
                {
                    return false;
                }

                var newSampleSet = documentSet as NewSamplesSetViewModel;
                if (newSampleSet != null && !newSampleSet.Converted)
                {
                    return false;
                }
            }

            // The selected set is never pinned; any other set is pinned when it is open or when
            // KeepDocSetsExpanded is set. If values[1] is not a document set, both flags stay
            // false and the result equals isOpen.
            return ((isOpen == true) && (isSelectedSet == false)) || ((keepDocSetsExpanded == true) && (isSelectedSet == false));
        }

        public object[] ConvertBack(object value, Type[] targetTypes, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
