/*
 * Members take the values 0 to 3 in declared order, since none is assigned.
 */
namespace Galtarix.Cascade.AFC
{
	public enum CscPhraseDistance
	{
		CscPhraseDistanceAny
		, CscPhraseDistanceSamePage
		, CscPhraseDistanceSameParagraph
		, CscPhraseDistanceSameSentence
	}
}
