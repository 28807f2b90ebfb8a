/*
 * Wraps an SDK FieldValidationResult2 as the repository's IValidationResult. Each field-level
 * value is read through to the wrapped object, and the nested table cell results are converted on
 * demand by TotalAgilityTypeConverter.
 */
using System.Collections.Generic;
using Agility.Sdk.Model.Capture.Validation;
using Galtarix.TransConf.Repository.Interface.Capture;

namespace Galtarix.CEBPM.Server.Repository.Connector.Capture
{
    internal class ValidationResult : IValidationResult
    {
        private readonly FieldValidationResult2 _validationResult;

        public ValidationResult(FieldValidationResult2 validationResult)
        {
            _validationResult = validationResult;
        }

        public string ErrorMessage
        {
            get { return _validationResult.ErrorMessage; }
        }

        public bool IsValid
        {
            get { return _validationResult.IsValid; }
        }

        public string FormattedValue
        {
            get { return _validationResult.FormattedValue; }
        }

        public string FieldName
        {
            get { return _validationResult.FieldName; }
        }

        public string FieldId
        {
            get { return _validationResult.FieldId; }
        }

        public IList<ICellValidationResult> CellValidationResults
        {
            // Builds a new list of cell wrappers on each read, so changes made to the returned
            // list are not kept. A null TableCellValidationResults makes the conversion throw.
            get
            {
                return TotalAgilityTypeConverter.ConvertFromTotalAgilityTableCellValidationResults(
                    _validationResult.TableCellValidationResults);
            }
        }
    }
}
