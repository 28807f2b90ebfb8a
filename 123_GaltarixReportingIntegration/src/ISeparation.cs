/*
 * Counts of correct, wrong and missing splits, taken by EndDocumentReview.
 */
namespace Galtarix.Reporting.Integration
{
	public interface ISeparation
	{
		int CorrectSplits { get; set; }
		int WrongSplits { get; set; }
		int MissingSplits { get; set; }
	}
}
