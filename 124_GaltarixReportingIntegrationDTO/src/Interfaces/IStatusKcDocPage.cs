/*
 * Describes one page of a document status record: its page identifier, an original page identifier
 * and its int position within the document.
 */
namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    public interface IStatusKcDocPage : IColumnInfo
    {
        int StatusKcDocPageKey { get; set; }
        int StatusKcDocKey { get; set; }
        string ParentAltKey { get; set; }
        string PageId { get; set; }
        int InDocPosition { get; set; }
        string OriginalPageId { get; set; }
    }
}
