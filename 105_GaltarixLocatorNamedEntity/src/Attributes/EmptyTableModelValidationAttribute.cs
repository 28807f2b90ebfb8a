/*
 * Validates a property of a GeneralTabViewModel. When extraction is in table mode and no table
 * model name is selected, it reports a localized error tied to the validated member. In every
 * other case, validation succeeds.
 */
using Galtarix.Cascade.NamedEntityLocator;
using Galtarix.Locator.NamedEntity.Properties;
using System.ComponentModel.DataAnnotations;

namespace Galtarix.Locator.NamedEntity.Attributes
{
    /// <summary>
    /// Represents an attribute that will validate the SelectedTableModel of the view model.
    /// </summary>
    public class EmptyTableModelValidationAttribute : ValidationAttribute
    {
        /// <inheritdoc />
        protected override ValidationResult IsValid(object value, ValidationContext context)
        {
            var viewModel = context.ObjectInstance as GeneralTabViewModel;
            // The passed value is ignored; the rule reads the whole view model from
            // context.ObjectInstance, so any object that is not a GeneralTabViewModel always
            // passes.
            if (viewModel is GeneralTabViewModel instance &&
                instance.ExtractionMode == CscLocNamedEntityExtractionMode.ModeTable &&
                string.IsNullOrEmpty(instance.SelectedTableModel))
            {
                return new ValidationResult(
                    NamedEntity_lng.ErrorMessageEmptyTableModel, new[] { context.MemberName });
            }

            return ValidationResult.Success;
        }
    }
}
