/*
 * Modules a statistic can belong to, 1 to 7, with 0 for an unknown module.
 */
namespace Galtarix.Cascade.Forms
{
	public enum CscXDocModuleStatistic : int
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
