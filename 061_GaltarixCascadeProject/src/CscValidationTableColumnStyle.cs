namespace Galtarix.Cascade.Project {
    /// <summary>
    /// Display style of a table column; the values must match the COM enumeration.
    /// </summary>
    public enum CscValidationTableColumnStyle {
        CscValidationTableColumnStyleStandard = 0,
        CscValidationTableColumnStyleCheckbox = 1,
        CscValidationTableColumnStyleCombobox = 2
    }
}
