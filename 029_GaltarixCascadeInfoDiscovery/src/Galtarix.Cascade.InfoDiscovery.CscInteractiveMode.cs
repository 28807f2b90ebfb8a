/*
 * Interactive modes: none is 0, then validation, verification, correction and document review.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscInteractiveMode
    {
        CscIMNone = 0,
        CscIMValidation,
        CscIMVerification,
        CscIMCorrection,
        CscIMDocumentReview
    }
}
