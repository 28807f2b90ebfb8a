/*
 * Chooses a document set toolbar icon from two bound values: the set's purpose and whether it is
 * in the project. Only the Standard and Benchmark purposes vary by that flag; every other purpose,
 * and a missing purpose, shows the plain document set icon.
 */
using Galtarix.ProjectBuilder.Core.ViewModels.Documents;
using Galtarix.Shared.WPF;
using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;

namespace Galtarix.ProjectBuilder.Converters
{
	public class IsInProjectDocSetPurposeToImageConverter : IMultiValueConverter
	{
		public object Convert(object[] values, Type targetType, object parameter, CultureInfo culture)
		{
			if (values[0] == null || values[0] == DependencyProperty.UnsetValue)
			{
				return Tools.LoadBitmapImageFromResources("/Images/DocSetToolbar/DocSet16.png");
			}
			DocumentSetPurpose purpose = (DocumentSetPurpose)values[0];
			// An unset flag counts as false. The values array must hold at least two entries, or
			// the indexing throws.
			bool isInProject = (values[1] != DependencyProperty.UnsetValue) && (bool)values[1];

			switch (purpose)
			{
				case DocumentSetPurpose.Standard:
					// A true flag selects the plain icon; the icon with the Project prefix appears
					// only when the flag is false.
					if (isInProject)
					{
						return Tools.LoadBitmapImageFromResources("/Images/DocSetToolbar/DocSet16.png");
					}
					else
					{
						return Tools.LoadBitmapImageFromResources("/Images/DocSetToolbar/ProjectDocSet16.png");
					}
				case DocumentSetPurpose.Benchmark:
					if (isInProject)
					{
						return Tools.LoadBitmapImageFromResources("/Images/DocSetToolbar/DocSetBenchmark16.png");
					}
					else
					{
						return Tools.LoadBitmapImageFromResources("/Images/DocSetToolbar/ProjectDocSetBenchmark16.png");
					}
				default:
					return Tools.LoadBitmapImageFromResources("/Images/DocSetToolbar/DocSet16.png");
			}
		}

		public object[] ConvertBack(object value, Type[] targetType, object parameter, CultureInfo culture)
		{
			throw new NotSupportedException("IsInProjectDocSetPurposeToImageConverter");
		}
	}
}
