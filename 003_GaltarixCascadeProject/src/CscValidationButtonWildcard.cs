/*
 * Four wildcard options; the value 3 of StartEnd equals the bitwise OR of Start (1) and End (2).
 */
namespace Galtarix.Cascade.Project {
    public enum CscValidationButtonWildcard {
        CscValidationButtonWildcardNone = 0,
        CscValidationButtonWildcardStart = 1,
        CscValidationButtonWildcardEnd = 2,
        CscValidationButtonWildcardStartEnd = 3,
    }
}
