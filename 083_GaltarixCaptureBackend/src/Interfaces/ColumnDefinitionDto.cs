using Galtarix.Capture.Backend.Batch;

namespace Galtarix.Capture.Backend.Interfaces
{
    /// <summary>
    /// A column of the batch list: which column, its header text, width, alignment and the type of its values (for
    /// sorting).
    /// </summary>
    public class ColumnDefinitionDto
    {
        public enum ListColumnDataType
        {
            NotGiven,
            ColumnTypeText,
            ColumnTypeNumber,
            ColumnTypeDate
        }

        public ColumnDefinitionDto(ColumnNames columnName, string displayName, int width, ColumnAlignment alignment = ColumnAlignment.Left,
            ListColumnDataType type = ListColumnDataType.ColumnTypeText)
        {
            ColumnName = columnName;
            DisplayName = displayName;
            Width = width;
            Alignment = alignment;
            ColumnDataType = type;
        }

        public ColumnNames ColumnName { get; }
        public string DisplayName { get; }
        public int Width { get; }
        public ColumnAlignment Alignment { get; }
        public ListColumnDataType ColumnDataType { get; }
    }
}
