/*
 * Two owner kinds for validation items; the default value zero is XDoc.
 */
namespace Galtarix.Cascade.Project {
    public enum CscValidationItemOwnerType {
        CscValidationItemOwnerTypeXDoc = 0,
        CscValidationItemOwnerTypeXFolder = 1
    }
}
