/*
 * Describes one field record under a document status record: the field's name, column name, value,
 * row number, deletion flag, keystroke count and character-count statistics.
 */
namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    public interface IStatusKcDocField : IColumnInfo
    {
        int StatusKcDocFieldKey { get; set; }
        int StatusKcDocKey { get; set; }
        string ParentAltKey { get; set; }

        string FieldName { get; set; }
        string FieldColumnName { get; set; }
        bool IsDeleted { get; set; }
        /// <summary>
        /// IsSystemExtracted and TsfIsOrigValid are typed byte rather than bool, so the type alone
        /// does not limit them to two values.
        /// </summary>
        byte IsSystemExtracted { get; set; }
        string FieldValue { get; set; }
        int RowNum { get; set; }
        int RecogConfPerc { get; set; }
        byte TsfIsOrigValid { get; set; }
        int KeyStrokesNum { get; set; }
        string CopiedFromDocId { get; set; }
        /// <summary>
        /// Staging columns that the ETL agent maps; messages no longer carry them.
        /// </summary>
        int ConfCharNum { get; set; }
        int TsfCorrConfCharNum { get; set; }
        int TsfCorrInconfCharNum { get; set; }
        int TsfIncorrConfCharNum { get; set; }
        int TsfIncorrInconfCharNum { get; set; }
        bool TsfIsChanged { get; set; }
    }
}
