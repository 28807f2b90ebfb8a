/*
 * Holds the counts and quota flags for one batch, which the manager and its learners update;
 * counters start at zero, flags start false, and only code in the same assembly can set them.
 */
namespace Galtarix.Mailroom.NewSamples
{
    public class OnlineLearningProcessingResult
    {
        public OnlineLearningProcessingResult()
        {
            GenericCount = 0;
            SpecificExtractionCount = 0;
            ClassificationCount = 0;
            DocsNotNeeded = 0;
            ClassificationDocCountReached = false;
            ExtrationDocCountReached = false;
            LineItemMatchingLocatorDocCountReached = false;
        }

        public int GenericCount { get; internal set; }
        public int SpecificExtractionCount { get; internal set; }
        public int ClassificationCount { get; internal set; }
        public int DocsNotNeeded { get; internal set; }
        /// <summary>
        /// Set by the manager when the extraction quota is already reached;
        /// ClassificationDocCountReached is set the same way for classification.
        /// </summary>
        public bool ExtrationDocCountReached { get; internal set; }

        public bool ClassificationDocCountReached { get; internal set; }

        public bool LineItemMatchingLocatorDocCountReached { get; internal set; }
    }
}
