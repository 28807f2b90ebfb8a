namespace Galtarix.TransConf.Repository.Interface.Capture
{
    /// <summary>
    /// Represents the information about a Table cell due to a runtime extraction.
    /// </summary>
    public interface ITableCell
    {
        /// <summary>
        /// The textual content represented by the cell that was extracted.
        /// </summary>
        string Text { get; }

        /// <summary>
        /// The cell's row.
        /// </summary>
        int Row { get; }

        /// <summary>
        /// The cell's column id.
        /// </summary>
        string ColumnId { get; }

        /// <summary>
        /// The cell's column name.
        /// </summary>
        string ColumnName { get; }

    }
}
