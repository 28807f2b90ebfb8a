/*
 * Page scopes for content classification, implicitly numbered 0 to 3.
 */
namespace Galtarix.Cascade.Project
{
	public enum CscContentClassificationType
	{
		CscContentClsOnlyFirstPage,
		CscContentClsEachPage,
		CscContentClsAllPagesAtOnce,
		CscContentClsNoPage,
		// Further names that callers use.
		oclNone = CscContentClsNoPage,
		ClsContentClassificationNone = CscContentClsNoPage,
		DocMinerContentClassificatonType_None = CscContentClsNoPage,
		NoContent = CscContentClsNoPage,
		/// <summary>
		/// Explicit values go on after NoPage at 3, and each of the four aliases above equals 3.
		/// </summary>
		CCL_SelfTrained = 4,
		csContentClassificationTypeOCRKeywordsAndImage = 5
	}
}
