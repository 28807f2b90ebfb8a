using System.Collections.Generic;

namespace Galtarix.TransConf.Repository.Interface.Capture
{
    /// <summary>
    /// This interface represents a region-based field that was extracted from the runtime document.
    /// </summary>
    public interface IRuntimeFieldValue
    {
        /// <summary>
        /// The field identifier.
        /// </summary>
        string Id { get; }

        /// <summary>
        /// The field name.
        /// </summary>
        string Name { get; }

        /// <summary>
        /// The field value.
        /// </summary>
        string Value { get; }

        /// <summary>
        /// A collection containing Table Cell information.
        /// </summary>
        IList<ITableCell> TableCells { get; }

        /// <summary>
        /// True if the field extraction was made with confidence. This will always be true if no confidence threshold field is set at the field level.
        /// </summary>
        bool ExtractionConfident { get; }

        /// <summary>
        /// The confidence associated to the field's extraction.
        /// </summary>
        double Confidence { get; }

    }
}
