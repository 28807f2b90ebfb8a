/*
 * Operations on a mergeable item; None is zero, so it is the default.
 */
using Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility;

namespace Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility.MergeableItems
{
    public enum MergeableItemOperation
    {
        None,
        AddNew,
        Update,
        Rename
    }
}
