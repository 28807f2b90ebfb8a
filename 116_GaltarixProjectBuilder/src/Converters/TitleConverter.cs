/*
 * Builds a window title from four bound values (document title, modified flag, read-only flag,
 * full-license flag) and a caption read from modMain.m_IOEM.MsgBoxTitle. Markers for modified and
 * read-only are added to the title, and a limited-license note is added to the whole result.
 */
using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;


namespace Galtarix.ProjectBuilder.Converters
{
    public class TitleConverter : IMultiValueConverter
    {
        public object Convert(object[] values, System.Type targetType, object parameter, CultureInfo culture)
        {
            string caption;
            // If reading the caption throws for any reason, the literal "Design Mode" is used
            // instead.
            try
            {
                caption = modMain.m_IOEM.MsgBoxTitle;
            }
            catch
            {
                caption = "Design Mode";
            }

            // Any count other than four returns the bare caption with no markers.
            if (values.Length != 4)
            {
                return caption;
            }

            string title = string.Empty;
            if (values[0] != null && values[0] != DependencyProperty.UnsetValue)
            {
                title = values[0] as string;
            }

            bool isModified = false;
            if (values[1] != null && values[1] != DependencyProperty.UnsetValue)
            {
                isModified = (bool)values[1];
            }

            bool isLocked = false;
            if (values[2] != null && values[2] != DependencyProperty.UnsetValue)
            {
                isLocked = (bool)values[2];
            }

            // Defaults to true, so an unset or null binding adds no limited-license note.
            bool licenseFull = true;
            if (values[3] != null && values[3] != DependencyProperty.UnsetValue)
            {
                licenseFull = (bool)values[3];
            }

            var result = caption;

            if (isModified)
            {
                title += "*";                
            }

            if (isLocked)
            {
                title += $" ({ProjectBuilderView_lng.ReadOnly})";
            }

            // Example: title "Plan", modified and locked gives "Plan* (ReadOnly) - caption". With
            // an empty title and neither flag set, the result stays the bare caption.
            if (!string.IsNullOrEmpty(title))
            {
                result = $"{title} - {caption}";
            }

            // This note is appended even when the result is the bare caption.
            if (!licenseFull)
            {
                result += $" ({ProjectBuilderView_lng.LimitedToOnlineLearning})";
            }

            return result;
        }

        public object[] ConvertBack(object value, Type[] targetTypes, object parameter, CultureInfo culture)
        {
            // One-way only; binding back from the title throws.
            throw new NotImplementedException();
        }
    }
}
