/*
 * Lists five field styles from 0 to 4, plus alias names that share the values 0, 1 and 2.
 */
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// Because aliases share values, Enum.ToString on the value 2 may return any of its three
    /// names.
    /// </summary>
    public enum CscValidationFieldStyle {
        CscValidationFieldStyleStandard = 0,
        CscValidationFieldStyleCheckbox = 1,
        CscValidationFieldStyleCombo = 2,
        // Further names that callers use.
        cscFieldComboBox = CscValidationFieldStyleCombo,
        cvfsCurrencyValue = 3,
        cvfsDateValue = 4,
        // Further names that callers use.
        ValidationFieldStyleTextBox = CscValidationFieldStyleStandard,
        ValidationFieldStyleCheckBox = CscValidationFieldStyleCheckbox,
        ValidationFieldStyleComboBox = CscValidationFieldStyleCombo
    }
}
