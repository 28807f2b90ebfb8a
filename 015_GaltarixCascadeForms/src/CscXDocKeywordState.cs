/*
 * Keyword states 0 to 2: empty, auto-detected, manually selected.
 */
namespace Galtarix.Cascade.Forms
{
	public enum CscXDocKeywordState : int
	{
		CscXDocKeywordsEmpty = 0, 
		CscXDocKeywordsAutoDetected = 1, 
		CscXDocKeywordsManualSelected = 2
	}
}
