/*
 * Describes a status record for one document: classification values, completion flags, counts,
 * timings and folder placement. Its child field and page records are reached through get and set
 * method pairs rather than properties, and each setter takes a whole list. The field and page
 * interfaces declare StatusKcDocKey and ParentAltKey members with the same names and types as this
 * one's.
 */
using System.Collections.Generic;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    public interface IStatusKcDoc : IColumnInfo
    {
        int StatusKcDocKey { get; set; }
        string StatusKcDocId { get; set; }
        string ParentAltKey { get; set; }
        int KcBatchActionKey { get; set; }
        string KcDocId { get; set; }
        string ClassTsfGroupValue { get; set; }
        string ClassTsfClass { get; set; }
        string ClassDocClass { get; set; }
        /// <summary>
        /// A bool flag paired with an int value for the same classification.
        /// </summary>
        bool ClassTsfIsConfClass { get; set; }
        int ClassTsfConfPerc { get; set; }
        /// <summary>Staging column that the ETL agent maps; messages no longer carry it.</summary>
        string ClassFormType { get; set; }
        bool IsExportedCompletely { get; set; }
        bool IsCompleted { get; set; }
        bool IsPartiallyFilled { get; set; }
        int FieldsNum { get; set; }
        int PagesNum { get; set; }
        int TsfKeyStrokesNum { get; set; }
        string OriginalDocId { get; set; }
        /// <summary>
        /// All four timing values are held as int.
        /// </summary>
        int TsfTimeOcrMs { get; set; }
        int TsfTimeExtrMs { get; set; }
        int TsfTimeSpentMs { get; set; }
        int TsfTimeClassMs { get; set; }
        /// <summary>
        /// Typed byte while the other flags are bool, so the type alone does not limit it to two
        /// values.
        /// </summary>
        byte IsSystemClassified { get; set; }
        string DocumentGroupName { get; set; }
        string DocumentGroupVersion { get; set; }
        string DocumentGroupCategoryName { get; set; }
        string DocumentGroupCategoryId { get; set; }
        string DocumentGroupId { get; set; }
        string DocumentTypeId { get; set; }
        /// <summary>
        /// Both positions are plain ints, with no range set here.
        /// </summary>
        int RootFolderPosition { get; set; }
        int SubfolderPosition { get; set; }
        string DisplayName { get; set; }
        string RootFolderId { get; set; }
        string FullPathWithoutClosest { get; set; }
        string ClosestSubfolder { get; set; }

        /// <summary>
        /// Returns the field records as a List, which callers can change in place.
        /// </summary>
        List<IStatusKcDocField> GetStatusKcDocFieldList();
        void SetStatusKcDocFieldList(List<IStatusKcDocField> list);

        List<IStatusKcDocPage> GetStatusKcDocPageList();
        void SetStatusKcDocPageList(List<IStatusKcDocPage> list);
    }
}
