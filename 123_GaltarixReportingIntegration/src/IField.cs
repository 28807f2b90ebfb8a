using System;

namespace Galtarix.Reporting.Integration
{
    /// <summary>
    /// A field value as reported. Table fields use RowId and ColumnName.
    /// </summary>
    public interface IField
    {
        string DocId { get; set; }
        /// <summary>
        /// Read-only, so the identity cannot be reassigned after creation.
        /// </summary>
        string UniqueId { get; }
        string Name { get; set; }
        string ColumnName { get; set; }
        string Value { get; set; }
        int KeyStrokes { get; set; }
        int RowId { get; set; }
        /// <summary>
        /// Null means the field was not validated.
        /// </summary>
        Nullable<bool> IsValid { get; set; }
        int Confidence { get; set; }
        /// <summary>
        /// Stored as a byte, not a bool, so it can hold more than two states.
        /// </summary>
        byte IsSystemExtracted { get; set; }
        string CopiedFromDocId { get; set; }
        /// <summary>
        /// The recognition statistics of the field's characters: how many were confident, and how
        /// many of the confident and inconfident ones turned out correct or incorrect.
        /// </summary>
        int ConfidentChars { get; set; }
        int CorrectConfidentChars { get; set; }
        int CorrectInconfidentChars { get; set; }
        int IncorrectConfidentChars { get; set; }
        int IncorrectInconfidentChars { get; set; }
        /// <summary>
        /// Whether the value was changed in the module that reports it.
        /// </summary>
        bool IsChanged { get; set; }
    }
}
