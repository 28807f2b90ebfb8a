using System.Collections.Generic;
using Galtarix.Locator.Core.Models;

namespace Galtarix.Locator.NamedEntity
{
    /// <summary>
    /// Represents a table loader.
    /// </summary>
    public interface ITableLoader
    {
        /// <summary>
        /// Returns all table models.
        /// </summary>
        /// <returns> The enumerable of <see cref="StringDataDisplayItem"/>.</returns>
        IEnumerable<StringDataDisplayItem> GetTableModels();

        /// <summary>
        /// Returns all table columns of a given table model.
        /// </summary>
        /// <param name="tableModelName">Name of the table model.</param>
        /// <returns> The enumerable of <see cref="IntegerDataDisplayItem"/>.</returns>
        IEnumerable<IntegerDataDisplayItem> GetTableColumns(string tableModelName);
    }
}
