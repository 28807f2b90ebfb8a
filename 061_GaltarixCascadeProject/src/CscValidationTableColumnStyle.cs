/*
 * Three column display styles, each reachable under more than one name.
 */
namespace Galtarix.Cascade.Project {
    public enum CscValidationTableColumnStyle {
        CscValidationTableColumnStyleStandard = 0,
        CscValidationTableColumnStyleCheckbox = 1,
        CscValidationTableColumnStyleCombobox = 2,
        // Further names that callers use.
        Standard = CscValidationTableColumnStyleStandard,
        Checkbox = CscValidationTableColumnStyleCheckbox,
        Combobox = CscValidationTableColumnStyleCombobox,
        /// <summary>
        /// ctsEdit is a third name for the value 0, so Enum.ToString on 0 may return any of the
        /// names that share it.
        /// </summary>
        ctsEdit = CscValidationTableColumnStyleStandard
    }
}
