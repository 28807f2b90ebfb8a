/*
 * Numbers document navigation moves from 0 to 6, and the later names alias earlier values rather
 * than adding new ones.
 */
namespace Galtarix.DocumentReview
{
    public enum GotoOptions
    {
        GoNext = 0,
        GoPrevious = 1,
        GoFirst = 2,
        GoLast = 3,
        GoToNextProblem = 4,
        GoToPreviousProblem = 5,
        GoToParentFolder = 6,
        // The names under which the module (037) goes to a document.
        FirstDocument = GoFirst,
        /// <summary>
        /// GoFirst, FirstDocument and FirstDoc all equal 2, so converting 2 to a string may yield
        /// any of the three names.
        /// </summary>
        FirstDoc = GoFirst,
        PreviousDocument = GoPrevious,
        NextDocument = GoNext,
        LastDocument = GoLast,
        NextProblemDocument = GoToNextProblem,
        PreviousProblemDocument = GoToPreviousProblem
    }
}
