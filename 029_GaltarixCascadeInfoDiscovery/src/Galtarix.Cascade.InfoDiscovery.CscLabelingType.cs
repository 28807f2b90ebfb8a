/*
 * Labeling methods start at 1, with SVM then KNN; the value 0 is unnamed.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscLabelingType
    {
        LABELING_SVM = 1,
        LABELING_KNN = 2
    }
}
