/*
 * Resolves a folder field to the field it derives from, following the chain of derived fields
 * until it reaches one that is not derived.
 */
using Galtarix.ProjectBuilder.Core.ProjectTree;
using Galtarix.ProjectBuilder.Core.ProjectTree.Extensions;
using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;

namespace Galtarix.ProjectBuilder.Converters
{
	public class FolderFieldConverter : IValueConverter
	{
		public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
		{
			if (!(value is FolderField))
				return null;
			
			try
			{
				var derivedNode = (FolderField)value;

				// Each step climbs three parents, searches that ancestor's Fields for a folder
				// field with the same name and repeats; a null lookup result ends the loop and is
				// returned.
				while (derivedNode != null && derivedNode.IsDerived)
				{
					var fields = derivedNode.Parent.Parent.Parent.Find<Fields>(true);
					derivedNode = fields.Find<FolderField>(derivedNode.Name, true);
				}
				return derivedNode;
			}
			catch (Exception)
			{
				return null;
			}
		}

		public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
		{
			throw new NotImplementedException();
		}
	}
}
