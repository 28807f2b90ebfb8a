/*
 * Turns a bound sorted dictionary of classes into a plain list of their names for WPF display, in
 * the dictionary's enumeration order; converting back is not supported.
 */
using Galtarix.ProjectBuilder.Core.ProjectTree;
using Galtarix.Shared.WPF.Classes;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows.Data;

namespace Galtarix.ProjectBuilder.Converters
{
	public class DictionaryOfClassesToStringListConverter : IValueConverter
	{
		public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
		{
			var dictionary = value as ObservableSortedDictionary<string, IClass>;
			var returnList = new List<string>();
			// Any value that is not exactly this dictionary type, including null, yields an empty
			// list rather than null, so the target always receives a list.
			if (dictionary == null)
			{
				return returnList;
			}
			foreach (var item in dictionary)
			{
				returnList.Add(item.Value.Name);
			}
			return returnList;
		}

		public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
		{
			throw new NotImplementedException();
		}
	}
}
