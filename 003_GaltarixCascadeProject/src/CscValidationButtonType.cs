/*
 * Defines two validation button kinds, with Standard as 0 and DBLookup as 1.
 */
namespace Galtarix.Cascade.Project {
    public enum CscValidationButtonType {
        CscValidationButtonStandard = 0,
        CscValidationButtonDBLookup = 1,
    }
}
