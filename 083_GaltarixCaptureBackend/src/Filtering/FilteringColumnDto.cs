using Galtarix.Capture.Backend.Interfaces;

namespace Galtarix.Capture.Backend.Filtering
{
    /// <summary>
    /// Defines an object describes a filtering column.
    /// </summary>
    public class FilteringColumnDto
    {
        /// <summary>
        /// Gets the column identifier.
        /// </summary>
        public ColumnNames ColumnName { get; }

        /// <summary>
        /// Gets the customized display name of the column.
        /// </summary>
        public string CaptureName { get; }

        /// <summary>
        /// Gets the name of the column for displaying in the user interface.
        /// </summary>
        public string DisplayName { get; }

        /// <summary>
        /// Gets the flag column supports a list of values separated with the ";" as the delimiter.
        /// </summary>
        public bool SupportsMultipleValues { get; }

        /// <summary>
        /// Initializes a new instance of the <see cref="FilteringColumnDto"/> class.
        /// </summary>
        /// <param name="column">The column identifier.</param>
        /// <param name="captureName">The customized display name of the column.</param>
        /// <param name="supportsMultipleValues">The flag column supports a list of values separated with the ";" as the delimiter.</param>
        public FilteringColumnDto(ColumnNames column, string captureName, bool supportsMultipleValues = false)
        {
            ColumnName = column;
            CaptureName = captureName;
            // The display name is resolved from the column identifier alone and is independent of
            // captureName.
            DisplayName = FilterResources.GetDisplayName(column);
            // When true, a filter value such as "A;B" is read as two values; only the batch class
            // column sets it by default.
            SupportsMultipleValues = supportsMultipleValues;
        }
    }
}
