/*
 * Counts field nodes in a bound node collection for display, filtered by the converter parameter
 * into simple or table fields and optionally by whether they are derived. The multi-value entry
 * point forwards only its first value to the single-value method, so any further bound values are
 * ignored by the counting.
 */
using Galtarix.ProjectBuilder.Core.ProjectTree;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Windows.Data;

namespace Galtarix.ProjectBuilder.Converters
{
	public class FieldCountConverter : IMultiValueConverter
	{
		public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
		{
			if (value is IEnumerable<Node>)
			{
				// Parameters are matched case-sensitively; for example, SIMPLEDERIVED over three
				// simple fields, two of them derived, returns the string "2".
				if (parameter as string == "SIMPLE")
				{
					return (value as IEnumerable<Node>).Count(v => v is ISimpleField).ToString();
				}
				else if (parameter as string == "SIMPLEDERIVED")
				{
					return (value as IEnumerable<Node>).Count(v => v is ISimpleField && (v as ISimpleField).IsDerived).ToString();
				}
				else if (parameter as string == "SIMPLENONDERIVED")
				{
					return (value as IEnumerable<Node>).Count(v => v is ISimpleField && (!(v as ISimpleField).IsDerived)).ToString();
				}
				else if (parameter as string == "TABLE")
				{
					return (value as IEnumerable<Node>).Count(v => v is ITableField).ToString();
				}
				else if (parameter as string == "TABLEDERIVED")
				{
					return (value as IEnumerable<Node>).Count(v => v is ITableField && (v as ITableField).IsDerived).ToString();
				}
				else if (parameter as string == "TABLENONDERIVED")
				{
					return (value as IEnumerable<Node>).Count(v => v is ITableField && (!(v as ITableField).IsDerived)).ToString();
				}
			}
			// A non-node value or an unrecognised parameter yields the integer 0 rather than a
			// string.
			return new Int32();
		}

		public object Convert(object[] values, Type targetType, object parameter, CultureInfo culture)
		{
			// An empty values array likewise gives the integer 0.
			if (values.Length >= 1) 
				return Convert(values[0], targetType, parameter, culture);
			return new Int32();
		}

		public object[] ConvertBack(object value, Type[] targetTypes, object parameter, CultureInfo culture)
		{
			throw new NotImplementedException();
		}
	}
}
