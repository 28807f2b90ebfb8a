/*
 * Chooses the message to show for an empty document list in a multi-binding, where values[1] is
 * the current item and values[0] a count. A null item, or a subset whose parent set is a dummy,
 * gives the read-only message. A loaded subset gives the filter message only when its filtered
 * view is empty while documents exist. Any other item falls back to the count. Exceptions inside
 * the subset branch give an empty string, and ConvertBack is not supported.
 */
using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;
using Galtarix.ProjectBuilder.Core.ViewModels.Documents;


namespace Galtarix.ProjectBuilder.DocumentSetUI
{
	public class EmptyListCheckToMessageConverter : IMultiValueConverter
	{
		public object Convert(object[] values, Type targetType, object parameter, CultureInfo culture)
		{
            if (values[1] == null)
                return Converters.EmptyListCheckToMessageConverter_lng.NoDocumentResultsBecauseReadOnly;

		    if (values[1] is DocumentSubSetViewModel)
		    {
		        try
		        {
		            var dsvm = ((DocumentSubSetViewModel)values[1]);

                    if(dsvm.ParentDocumentSetVm.IsDummy)
                        return Converters.EmptyListCheckToMessageConverter_lng.NoDocumentResultsBecauseReadOnly;

		            if (dsvm.IsLoaded)
		            {
                        var documents = dsvm.DocumentSubSet.Documents;
                        var view = documents.FilteredAndSorted;
                        // A subset that has no documents at all shows no message. The filter
                        // message appears only when filtering has hidden every existing document.
                        return view == null ? string.Empty :
		                view.IsEmpty && documents.Count != 0 ? Converters.EmptyListCheckToMessageConverter_lng.NoDocumentResultsBecauseFilter : string.Empty;
                    }
		            else
		            {
		                return string.Empty;
		            }
		        }
		        catch
		        {
                    return string.Empty;
		        }

		    }
		    else
		    {
		        // values[0] must be a boxed int, otherwise the unboxing cast throws.
		        var count = (int)values[0];
                return count == 0 ? Converters.EmptyListCheckToMessageConverter_lng.NoDocumentResultsBecauseFilter : string.Empty; 
		    }
		}

		public object[] ConvertBack(object value, Type[] targetTypes, object parameter, CultureInfo culture)
		{
			throw new NotImplementedException();
		}
	}
}
