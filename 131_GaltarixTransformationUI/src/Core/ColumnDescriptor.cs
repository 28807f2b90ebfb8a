namespace Galtarix.Transformation.UI.Core
{
    /// <summary>
    /// One column of a result grid: the header text, the bound property and an optional format
    /// (read by Behavior.DataGrid.Columns).
    /// </summary>
    public class ColumnDescriptor
    {
        public string DisplayName { get; set; }

        public string PropertyName { get; set; }

        public string Format { get; set; }
    }
}
