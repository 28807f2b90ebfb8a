using System.Collections.Generic;
using Galtarix.Cascade.Project;

namespace Galtarix.Locator.NamedEntity.Extensions
{
    /// <summary>
    /// Provides instance extension methods for the <see cref="CscTableModels"/> class and its derived classes.
    /// </summary>
    public static class CscTableModelsExtensions
    {
        /// <summary>
        /// Returns the table models as an enumerable collection.
        /// </summary>
        /// <param name="tableModels">The <see cref="CscTableModels"/> collection to process.</param>
        /// <returns>An <see cref="IEnumerable{T}"/> of <see cref="CscTableModel"/>.</returns>
        public static IEnumerable<CscTableModel> ToEnumerable(this CscTableModels tableModels)
        {
            // A null collection yields an empty sequence rather than throwing, so callers can
            // enumerate without a null check.
            if (tableModels == null)
            {
                yield break;
            }

            // The count is read once before iterating, so items added to the collection during
            // enumeration are not visited.
            var count = tableModels.Count;

            // Note that the Visual Studio syntax checker gives an error "Index was out of range" when using
            // "foreach (var tableModel in tableModels)" (see FL-1738 for more details).
            for (var i = 0; i < count; i++)
            {
                // Items are read by index instead of with foreach over the collection itself.
                yield return tableModels[i];
            }
        }
    }
}
