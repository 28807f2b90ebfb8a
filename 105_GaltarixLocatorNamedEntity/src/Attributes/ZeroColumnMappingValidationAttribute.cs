/*
 * Reports a localized error when a GeneralTabViewModel is in table mode with a table model chosen,
 * but all four column ids are -1, the value SwitchTableModelCommand assigns when clearing them. An
 * empty model name skips this rule and is left to the empty-table-model check.
 */
using Galtarix.Cascade.NamedEntityLocator;
using Galtarix.Locator.NamedEntity.Properties;
using System.ComponentModel.DataAnnotations;

namespace Galtarix.Locator.NamedEntity.Attributes
{
    /// <summary>
    /// Represents an attribute that will validate all column mapping of a table model.
    /// </summary>
    public class ZeroColumnMappingValidationAttribute : ValidationAttribute
    {
        /// <inheritdoc />
        protected override ValidationResult IsValid(object value, ValidationContext context)
        {
            var viewModel = context.ObjectInstance as GeneralTabViewModel;
            // One mapped column is enough to pass: with table mode, model "X",
            // SelectedTextColumnId 2 and the other three -1, the condition is false and validation
            // succeeds.
            if (viewModel is GeneralTabViewModel instance &&
                instance.ExtractionMode == CscLocNamedEntityExtractionMode.ModeTable &&
                !string.IsNullOrEmpty(instance.SelectedTableModel) &&
                instance.SelectedTextColumnId == -1 &&
                instance.SelectedConfidenceColumnId == -1 &&
                instance.SelectedEntityTypeColumnId == -1 &&
                instance.SelectedSentimentColumnId == -1)
            {
                return new ValidationResult(
                    NamedEntity_lng.ErrorMessageZeroColumnMapping, new[] { context.MemberName });
            }

            return ValidationResult.Success;
        }
    }
}
