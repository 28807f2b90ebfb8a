using System;

namespace Galtarix.TransConf.Repository.Interface.Capture
{
    /// <summary>
    /// Represents the validation result of a Table cell.
    /// </summary>
    public interface ICellValidationResult
    {
        /// <summary>
        /// The error message for the current cell; this value should contain the string Empty if there's no error.
        /// </summary>
        string ErrorMessage { get; }

        /// <summary>
        /// A formatted version of the cell's value.
        /// </summary>
        string FormattedValue { get; }

        /// <summary>
        /// Boolean value that defines if the current cell validation is successful 
        /// </summary>
        bool IsValid { get; }

        /// <summary>
        /// The row where the cell was found.
        /// </summary>
        int Row { get; }

        /// <summary>
        /// the column id.
        /// </summary>
        string ColumnId { get; }

        /// <summary>
        /// The Column name.
        /// </summary>
        string ColumnName { get; }
    }
}
