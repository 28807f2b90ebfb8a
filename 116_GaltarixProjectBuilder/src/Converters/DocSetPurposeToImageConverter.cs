/*
 * Maps a document set's purpose to a small toolbar icon loaded from the application's image
 * resources, for one-way WPF bindings. Each recognised purpose gets its own image, and every other
 * purpose falls back to the generic document set icon.
 */
using Galtarix.ProjectBuilder.Core.ViewModels.Documents;
using Galtarix.Shared.WPF;
using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;

namespace Galtarix.ProjectBuilder.Converters
{
	public class DocSetPurposeToImageConverter : IValueConverter
	{
		/// <summary>
		/// Converts a DocSet purpose into a image
		/// </summary>
		public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
			// UnsetValue arrives while the binding source is not yet resolved; returning null
			// leaves the image empty instead of reaching the cast below.
			if (value == null || value == DependencyProperty.UnsetValue)
            {
				return null;
            }

			// The cast throws if the bound value is not a DocumentSetPurpose, so the binding must
			// point at that enum.
			DocumentSetPurpose purpose = (DocumentSetPurpose)value;
			if (purpose == DocumentSetPurpose.ClassificationTraining)
            {
				return Tools.LoadBitmapImageFromResources("/Images/DocSetToolbar/DocSetClassificationTraining16.png");
			}
			else if (purpose == DocumentSetPurpose.ExtractionTraining)
            {
				return Tools.LoadBitmapImageFromResources("/Images/DocSetToolbar/DocSetExtractionTraining16.png");
			}
			else if (purpose == DocumentSetPurpose.Selection)
            {
				return Tools.LoadBitmapImageFromResources("/Images/DocSetToolbar/DocSetSelection16.png");
			}
			else if (purpose == DocumentSetPurpose.Benchmark)
            {
				return Tools.LoadBitmapImageFromResources("/Images/DocSetToolbar/DocSetBenchmark16.png");
			}
			else if (purpose == DocumentSetPurpose.NewSamples)
			{
				return Tools.LoadBitmapImageFromResources("/Images/DocSetToolbar/DocSetNewSamples16.png");
			}
			else
            {
				// Purposes without a dedicated branch, for example Standard, land here and show
				// the plain icon.
				return Tools.LoadBitmapImageFromResources("/Images/DocSetToolbar/DocSet16.png");
			}
		}

		/// <summary>
		/// Turning an image back into a purpose is not implemented, so the binding must stay one
		/// way.
		/// </summary>
		public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new System.NotImplementedException();
        }
    }
}
