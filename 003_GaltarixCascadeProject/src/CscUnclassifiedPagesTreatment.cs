/*
 * Three ways to treat unclassified pages, with always attach at 0, the default value.
 */
namespace Galtarix.Cascade.Project
{
    public enum CscUnclassifiedPagesTreatment
    {
        CscUClsPagesAlwaysAttach = 0,
        CscUClsPagesAlwaysNewDoc = 1,
        CscUClsPagesNewDocIfFirstUnclassified = 2
    }
}
