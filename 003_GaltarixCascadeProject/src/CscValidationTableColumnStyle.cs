/*
 * Lists three table column styles, standard, checkbox and combobox, numbered 0 to 2 by default.
 */
namespace Galtarix.Cascade.Project
{
    public enum CscValidationTableColumnStyle
    {
        CscValidationTableColumnStyleStandard,
        CscValidationTableColumnStyleCheckbox,
        CscValidationTableColumnStyleCombobox
    }
}
