using System.Collections.Generic;

namespace Galtarix.TransConf.Repository.Interface.Capture
{
    /// <summary>
    /// Represents the validation result of a field.
    /// </summary>
    public interface IValidationResult
    {
        /// <summary>
        /// The error message for the current validation result; this value is String.Empty if the field is correctly validated.
        /// </summary>
        string ErrorMessage { get; }

        /// <summary>
        /// Boolean value that defines if the current field validation is successful
        /// </summary>
        bool IsValid { get; }

        /// <summary>
        /// A formatted version of the field's value.
        /// </summary>
        string FormattedValue { get; }

        /// <summary>
        /// Field name that was validated.
        /// </summary>
        string FieldName { get; }

        /// <summary>
        /// The field identifier.
        /// </summary>
        string FieldId { get; }

        /// <summary>
        /// A collection containing the table cells validation result.
        /// </summary>
        IList<ICellValidationResult> CellValidationResults { get; }
    }
}
