/*
 * Describes a document in a batch: its identity, group and type, classification confidence, folder
 * placement, performance figures, and its fields and pages.
 */
using System;
using System.Collections.Generic;

namespace Galtarix.Reporting.Integration
{
    public interface IDocument
    {
        string Id { get; set; }
        string OriginalDocId { get; set; }
        string GroupValue { get; set; }
        string DocumentGroupName { get; set; }
        string DocumentGroupVersion { get; set; }
        string TransformationClass { get; set; }
        string Class { get; set; }
        bool IsCompleted { get; set; }
        /// <summary>
        /// Fields and Pages are get-only, so callers change what the lists hold rather than
        /// replacing the lists.
        /// </summary>
        IList<IField> Fields { get; }
        IDocumentPerformance Performance { get; set; }
        bool IsConfident { get; set; }
        /// <summary>
        /// Confidence is an int kept apart from IsConfident; nothing here ties the two together.
        /// </summary>
        int Confidence { get; set; }
        IList<IPage> Pages { get; }
        string DocumentGroupCategoryName {get; set; }
        string DocumentGroupCategoryId { get; set; }
        string DocumentGroupId { get; set; }
        string DocumentTypeId { get; set; }
        int RootFolderPosition { get; set; }
        int SubfolderPosition { get; set; }
        string DisplayName { get; set; }
        string RootFolderId { get; set; }
        string FullPathWithoutClosest { get; set; }
        string ClosestSubfolder { get; set; }
        /// <summary>
        /// Nullable, so null stands for "not known", apart from true or false.
        /// </summary>
        Nullable<bool> IsSystemClassified { get; set; }
        /// <summary>
        /// The form type the module gave the document.
        /// </summary>
        string FormType { get; set; }
    }
}
