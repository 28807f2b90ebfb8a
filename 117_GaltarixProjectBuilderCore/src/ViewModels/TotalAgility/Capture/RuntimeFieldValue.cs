using System.Collections.Generic;
using Galtarix.TransConf.Repository.Interface.Capture;

namespace Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility.Capture
{
    /// <summary>
    /// IRuntimefieldValue implementation.
    /// </summary>
    public class RuntimeFieldValue : IRuntimeFieldValue
    {
        /// <summary>
        /// Gets or sets the identifier.
        /// </summary>
        /// <value>
        /// The identifier.
        /// </value>
        public string Id { get; set; }

        /// <summary>
        /// Gets or sets the name.
        /// </summary>
        /// <value>
        /// The name.
        /// </value>
        public string Name { get; set; }

        /// <summary>
        /// Gets or sets the value.
        /// </summary>
        /// <value>
        /// The value.
        /// </value>
        public string Value { get; set; }

        /// <summary>
        /// Gets or sets the table cells.
        /// </summary>
        /// <value>
        /// The table cells.
        /// </value>
        public IList<ITableCell> TableCells { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether [extraction confident].
        /// </summary>
        /// <value>
        ///   <c>true</c> if [extraction confident]; otherwise, <c>false</c>.
        /// </value>
        public bool ExtractionConfident { get; set; }

        /// <summary>
        /// Gets or sets the confidence.
        /// </summary>
        /// <value>
        /// The confidence.
        /// </value>
        public double Confidence { get; set; }
    }
}
