using Galtarix.TransConf.Repository.Interface.Capture;

namespace Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility.Capture
{
    /// <summary>
    /// Provides access to the properties of a table cell.
    /// </summary>
    public class RuntimeTableCell : ITableCell
    {
        /// <summary>
        /// Gets or sets the column.
        /// </summary>
        /// <value>
        /// The column.
        /// </value>
        public int Column { get; set; }

        /// <summary>
        /// Gets or sets the id of the column.
        /// </summary>
        /// <value>
        /// The column id.
        /// </value>
        public string ColumnId { get; set; }

        /// <summary>
        /// Gets or sets the name of the column.
        /// </summary>
        /// <value>
        /// The name of the column.
        /// </value>
        public string ColumnName { get; set; }

        /// <summary>
        /// Gets or sets the row.
        /// </summary>
        /// <value>
        /// The row.
        /// </value>
        public int Row { get; set; }

        /// <summary>
        /// Gets or sets the text.
        /// </summary>
        /// <value>
        /// The text.
        /// </value>
        public string Text { get; set; }
    }
}
