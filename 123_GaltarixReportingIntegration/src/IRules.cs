/*
 * Counts of unclassified documents, and of rule failures and problems at batch, folder and
 * document level.
 */
namespace Galtarix.Reporting.Integration
{
	public interface IRules
	{
		int DocumentsUnclassified { get; set; }
		int BatchRuleFailures { get; set; }
		int BatchProblems { get; set; }
		int FolderRuleFailures { get; set; }
		int FolderProblems { get; set; }
		int DocumentRuleFailures { get; set; }
		int DocumentProblems { get; set; }
	}
}
