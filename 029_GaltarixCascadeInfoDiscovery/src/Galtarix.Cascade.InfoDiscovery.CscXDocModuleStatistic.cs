/*
 * Module identifiers 0 to 7: unknown, four interactive modules, two server instances, then
 * knowledge-base learning.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscXDocModuleStatistic
    {
        CscXDocModuleUnknown = 0,
        CscXDocCorrection = 1,
        CscXDocValidation = 2,
        CscXDocDocumentReview = 3,
        CscXDocVerification = 4,
        CscXDocServerInstance1 = 5,
        CscXDocServerInstance2 = 6,
        CscXDocServerKBLearning = 7
    }
}
