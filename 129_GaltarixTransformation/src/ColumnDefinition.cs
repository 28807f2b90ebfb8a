/*
 * Describes one display column: header text and template, tooltip text, the data context and
 * binding path its cells read from, an optional metadata key and cell template, alignment, width,
 * value type, a boolean flag and an optional document comparer for sorting. Every property is
 * stored and read through the Notifier base's GetValue and SetValue, keyed by a lambda that names
 * the property, so the constructor's assignments take the same path as later edits.
 */
using Galtarix.Shared.WPF;
using System.Windows;
using System.Collections.Generic;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
    public class ColumnDefinition : Notifier
    {
        public enum ColumnAlignment
        {
            Left,
            Right,
            Center,
            Justify,
            Default
        };

        public ColumnAlignment Alignment
        {
            get => GetValue(() => Alignment);
            set => SetValue(() => Alignment, value);
        }

        public string Header
        {
            get => GetValue(() => Header);
            set => SetValue(() => Header, value);
        }

        public string HeaderTemplate
        {
            get => GetValue(() => HeaderTemplate);
            set => SetValue(() => HeaderTemplate, value);
        }


        public string ToolTipTitle
        {
            get => GetValue(() => ToolTipTitle);
            set => SetValue(() => ToolTipTitle, value);
        }

        public string ToolTipDescription
        {
            get => GetValue(() => ToolTipDescription);
            set => SetValue(() => ToolTipDescription, value);
        }

        public string DataContext
        {
            get => GetValue(() => DataContext);
            set => SetValue(() => DataContext, value);
        }

        public string BindingPath 
        {
            get => GetValue(() => BindingPath);
            set => SetValue(() => BindingPath, value);
        }

        public string MetadataKey 
        {
            get => GetValue(() => MetadataKey);
            set => SetValue(() => MetadataKey, value);
        }

        public string Template 
        {
            get => GetValue(() => Template);
            set => SetValue(() => Template, value);
        }

        public double Width 
        {
            get => GetValue(() => Width);
            set => SetValue(() => Width, value);
        }

        /// <summary>
        /// Reuses the ColumnType enum nested in ColumnDetail, so both classes share the same
        /// Default, Number, Date and Percent values.
        /// </summary>
        public ColumnDetail.ColumnType Type
        {
            get => GetValue(() => Type);
            set => SetValue(() => Type, value);
        }

        public bool IsBoolean
        {
            get => GetValue(() => IsBoolean);
            set => SetValue(() => IsBoolean, value);
        }

        /// <summary>
        /// Compares two IDocument instances; the constructor never assigns it, so it holds whatever
        /// GetValue yields for an unset property until a caller sets it.
        /// </summary>
        public IComparer<IDocument> SortDefinition
        {
            get => GetValue(() => SortDefinition);
            set => SetValue(() => SortDefinition, value);
        }

        /// <summary>
        /// Constructor without any xaml
        /// </summary>
        public ColumnDefinition(string header, string dataContext, string bindingPath, string metadataKey = null,
            string template = null)
        {
            Header = header;
            DataContext = dataContext;
            BindingPath = bindingPath;
            MetadataKey = metadataKey;
            // Alignment and Type start at their Default members, IsBoolean at false and Width at
            // 0, while metadataKey and template stay null when omitted.
            Alignment = ColumnAlignment.Default;
            Type = ColumnDetail.ColumnType.Default;
            IsBoolean = false;
            Width = 0;
            Template = template;
        }
    }
}
