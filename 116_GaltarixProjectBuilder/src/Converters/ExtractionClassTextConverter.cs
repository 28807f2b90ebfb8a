/*
 * Shows the extraction class of a viewer document, or a "not classified" text when that class is
 * an empty string.
 */
using System;
using System.Globalization;
using System.Resources;
using System.Windows.Data;
using Galtarix.Cascade.XDoc;
using Galtarix.ProjectBuilder.Panes.Viewer;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.ProjectBuilder.Converters
{
    public class ExtractionClassTextConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, Object parameter, System.Globalization.CultureInfo culture)
        {
            string notClass = "< not classified >";
            // The converter parameter is a resource key into the viewer control's localized
            // strings; without a parameter, the built-in English text is used.
            if (parameter != null)
            {
                ResourceManager rm = new ResourceManager("Galtarix.ProjectBuilder.Panes.Viewer.ViewerControl_lng", typeof(Galtarix.ProjectBuilder.Panes.Viewer.ViewerControl).Module.Assembly);
                notClass = rm.GetString(parameter.ToString());
            }

            // The document is reached through ICscXDocInfo. A non-document value or a missing
            // XDocument yields an empty string rather than the placeholder.
            if (value == null || !(value is IDocument)) return string.Empty;

            CscXDocument document = ((ICscXDocInfo)value).XDocument;

            if (document == null) return string.Empty;

            if (document.ExtractionClass != "")
                return document.ExtractionClass;
            else
                return notClass;
        }

        public object ConvertBack(object value, Type targetType, Object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
