/*
 * Init sources as bit flags; FromNone is 0, others combine.
 */
namespace Galtarix.Cascade.Forms
{
	public enum CscXDocInfoInitMode : int
	{
		CscXDocIIMFromNone = 0, 
		CscXDocIIMFromXDoc = 1, 
		CscXDocIIMFromImage = 2, 
		CscXDocIIMFromText = 4, 
		CscXDocIIMFromPDF = 8
	}
}
