/*
 * Keeps a serializable document record whose state mostly lives in a status object made by the
 * factory, with properties that read and write that object directly. Pages, fields, performance
 * figures, the two ids and FormType are held in the class's own fields. Ids are kept as given but
 * written lowercased (invariant culture) into the status object. __GetInternalObject copies the
 * page count, positive performance figures, page entries and field objects into the status object
 * and returns it, so it belongs after pages and fields are filled in. ToString builds a one-line
 * dump of the properties, fields and pages.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Runtime.Serialization;
using System.Text;
using Galtarix.Reporting.Common;
using Galtarix.Reporting.Integration.DTO;
using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.Integration
{
    /// <summary>
    /// The data contract serializer writes only members marked DataMember. The KnownType list names
    /// the concrete types that may sit behind the interface-typed members, so they can be written
    /// and read back.
    /// </summary>
    [DataContract]
    [KnownType(typeof(Page))]
    [KnownType(typeof(StatusKcDoc))]
    [KnownType(typeof(StatusKcDocPage))]
    [KnownType(typeof(StatusKcDocField))]
    [KnownType(typeof(Field))]
    [KnownType(typeof(DocumentPerformance))]
    internal class Document : IDocument, IDocumentInternal
    {
        /// <summary>
        /// The data contract serializer runs no constructor or field initializer when it reads an
        /// object back. Without this, _factory would be null after deserialization and
        /// __GetInternalObject could not create page objects.
        /// </summary>
        [OnDeserializing]
        private void DeserializationInitializer(StreamingContext ctx)
        {
            _factory = new DTOFactory();
        }

        [DataMember]
        private readonly IList<IPage> _pageObjects;

        [DataMember]
        private readonly IStatusKcDoc _doc;

        [DataMember]
        private readonly IList<IField> _fields = new List<IField>();

        /// <summary>
        /// Not serialized, so DeserializationInitializer recreates it on every read.
        /// </summary>
        [IgnoreDataMember]
        DTOFactory _factory = new DTOFactory();

        [DataMember]
        private IDocumentPerformance _performance = new DocumentPerformance();

        [DataMember]
        private string _id;
        [DataMember]
        private string _originalId;

        /// <summary>
        /// Example: new Document("Doc-A1") keeps "Doc-A1" in _id and writes "doc-a1" to the status
        /// object. A null id throws at ToLower. _originalId starts empty, and the status object's
        /// OriginalDocId is left as the factory made it.
        /// </summary>
        public Document(string id)
        {
            _pageObjects = new List<IPage>();
            _doc = _factory.CreateStatusKcDoc();
            _id = id;
            _doc.KcDocId = id.ToLower(CultureInfo.InvariantCulture);
            _originalId = string.Empty;
        }

        #region IDocument

        public bool IsConfident
        {
            get => _doc.ClassTsfIsConfClass;
            set => _doc.ClassTsfIsConfClass = value;
        }

        public int Confidence
        {
            get => _doc.ClassTsfConfPerc;
            set => _doc.ClassTsfConfPerc = value;
        }

        /// <summary>
        /// The setter updates both copies together, so _id keeps the caller's casing while the
        /// status object holds the lowercased form.
        /// </summary>
        public string Id
        {
            get => _id;
            set
            {
                _id = value;
                _doc.KcDocId = value.ToLower(CultureInfo.InvariantCulture);
            }
        }

        /// <summary>
        /// Mirrors Id: the getter returns the stored casing and the status object gets the
        /// lowercased value.
        /// </summary>
        public string OriginalDocId
        {
            get => _originalId;
            set
            {
                _originalId = value;
                _doc.OriginalDocId = value.ToLower(CultureInfo.InvariantCulture);
            }
        }

        public string GroupValue
        {
            get => _doc.ClassTsfGroupValue;
            set => _doc.ClassTsfGroupValue = value;
        }

        public string DocumentGroupName
        {
            get => _doc.DocumentGroupName;
            set => _doc.DocumentGroupName = value;
        }

        public string DocumentGroupVersion
        {
            get => _doc.DocumentGroupVersion;
            set => _doc.DocumentGroupVersion = value;
        }

        public string TransformationClass
        {
            get => _doc.ClassTsfClass;
            set => _doc.ClassTsfClass = value;
        }

        public string Class
        {
            get => _doc.ClassDocClass;
            set => _doc.ClassDocClass = value;
        }

        /// <summary>
        /// Returns the live list, so callers add fields straight into the document.
        /// </summary>
        public IList<IField> Fields => _fields;

        public IDocumentPerformance Performance
        {
            get => _performance;
            set => _performance = value;
        }

        /// <summary>
        /// Write-only and held only in the status object, so ToString does not show it.
        /// </summary>
        public bool IsExportedCompletely
        {
            set => _doc.IsExportedCompletely = value;
        }

        public bool IsCompleted
        {
            get => _doc.IsCompleted;
            set => _doc.IsCompleted = value;
        }

        public IList<IPage> Pages => _pageObjects;

        public string DocumentGroupCategoryName
        {
            get => _doc.DocumentGroupCategoryName;
            set => _doc.DocumentGroupCategoryName = value;
        }

        public string DocumentGroupCategoryId
        {
            get => _doc.DocumentGroupCategoryId;
            set => _doc.DocumentGroupCategoryId = value;
        }

        public string DocumentGroupId
        {
            get => _doc.DocumentGroupId;
            set => _doc.DocumentGroupId = value;
        }

        public string DocumentTypeId
        {
            get => _doc.DocumentTypeId;
            set => _doc.DocumentTypeId = value;
        }

        public int RootFolderPosition
        {
            get => _doc.RootFolderPosition;
            set => _doc.RootFolderPosition = value;
        }

        public int SubfolderPosition
        {
            get => _doc.SubfolderPosition;
            set => _doc.SubfolderPosition = value;
        }

        public string DisplayName
        {
            get => _doc.DisplayName;
            set => _doc.DisplayName = value;
        }

        /// <summary>
        /// The status object stores this as a byte code. Reading maps 0 to false, 1 to true and any
        /// other value to null. Example: a stored 5 reads as null, and writing that null back
        /// stores 2.
        /// </summary>
        public bool? IsSystemClassified
        {
            get
            {
                switch (_doc.IsSystemClassified)
                {
                    case 0:
                        return false;
                    case 1:
                        return true;
                    default:
                        return null;
                }
            }
            set
            {
                if (!value.HasValue)
                {
                    _doc.IsSystemClassified = 2;
                }
                else
                {
                    _doc.IsSystemClassified = (byte)(value.Value ? 1 : 0);
                }
            }
        }

        /// <summary>
        /// Kept in this class and serialized directly, unlike most properties, and never copied
        /// into the status object.
        /// </summary>
        [DataMember]
        public string FormType { get; set; }

        public string RootFolderId
        {
            get => _doc.RootFolderId;
            set => _doc.RootFolderId = value;
        }

        public string FullPathWithoutClosest
        {
            get => _doc.FullPathWithoutClosest;
            set => _doc.FullPathWithoutClosest = value;
        }

        public string ClosestSubfolder
        {
            get => _doc.ClosestSubfolder;
            set => _doc.ClosestSubfolder = value;
        }

        #endregion

        #region IDocumentInternal

        /// <summary>
        /// Fills the status object from the current pages, fields and performance figures, then
        /// returns that same object rather than a copy.
        /// </summary>
        public IStatusKcDoc __GetInternalObject()
        {
            // The page count is refreshed on every call, even when there are no pages.
            _doc.PagesNum = Pages.Count;

            // Only positive figures are copied, so a zero or negative value leaves the status
            // object's earlier value in place. Example: KeyStrokes 0 and TimeSpent 1200 write only
            // TsfTimeSpentMs = 1200.
            if (_performance != null)
            {
                if (Performance.KeyStrokes > 0)
                {
                    _doc.TsfKeyStrokesNum = Performance.KeyStrokes;
                }

                if (Performance.TimeInClassification > 0)
                {
                    _doc.TsfTimeClassMs = Performance.TimeInClassification;
                }

                if (Performance.TimeInExtraction > 0)
                {
                    _doc.TsfTimeExtrMs = Performance.TimeInExtraction;
                }

                if (Performance.TimeInOcr > 0)
                {
                    _doc.TsfTimeOcrMs = Performance.TimeInOcr;
                }

                if (Performance.TimeSpent > 0)
                {
                    _doc.TsfTimeSpentMs = Performance.TimeSpent;
                }
            }

            if (Pages.Count > 0)
            {
                // Page entries are appended to the list the status object hands out and then set
                // back. InDocPosition is the zero-based index in Pages, so three pages get
                // positions 0, 1 and 2. Both page ids are lowercased the same way as the document
                // ids.
                List<IStatusKcDocPage> pageList = _doc.GetStatusKcDocPageList();
                for (int i = 0; i < Pages.Count; i++)
                {
                    var p = _factory.CreateStatusKcDocPage();

                    p.PageId = Pages[i].Id.ToLower(CultureInfo.InvariantCulture);
                    p.InDocPosition = i;
                    p.OriginalPageId = Pages[i].OriginalPageId.ToLower(CultureInfo.InvariantCulture);
                    pageList.Add(p);
                }

                _doc.SetStatusKcDocPageList(pageList);
            }

            // FieldsNum is written only when at least one field exists, so an empty list leaves
            // the earlier value in place.
            if (Fields.Count > 0)
            {
                _doc.FieldsNum = Fields.Count;
                List<IStatusKcDocField> fieldList = _doc.GetStatusKcDocFieldList();
                // The foreach casts each IField to IFieldInternal, so a field that does not
                // implement it throws InvalidCastException here.
                foreach (IFieldInternal f in Fields)
                {
                    fieldList.Add(f.__GetInternalObject());
                }

                _doc.SetStatusKcDocFieldList(fieldList);
            }

            return _doc;
        }

        #endregion

        /// <summary>
        /// Output runs in a fixed order: scalar properties, then fields, then pages, each item
        /// preceded by a space and followed by a comma.
        /// </summary>
        public override string ToString()
        {
            var sb = new StringBuilder("IDocument(");
            sb.Append("Id = " + Id + ", ");
            sb.Append("OriginalDocId = " + OriginalDocId + ", ");
            sb.Append("GroupValue = " + GroupValue + ", ");
            sb.Append("DocumentGroupName = " + DocumentGroupName + ", ");
            sb.Append("DocumentGroupVersion = " + DocumentGroupVersion + ", ");
            sb.Append("DocumentGroupCategoryName = " + DocumentGroupCategoryName + ", ");
            sb.Append("DocumentGroupCategoryId = " + DocumentGroupCategoryId + ", ");
            sb.Append("DocumentGroupId = " + DocumentGroupId + ", ");
            sb.Append("DocumentTypeId = " + DocumentTypeId + ", ");
            sb.Append("TransformationClass = " + TransformationClass + ", ");
            sb.Append("Class = " + Class + ", ");
            sb.Append("IsCompleted = " + IsCompleted + ", ");
            sb.Append("Performance = " + Performance + ", ");
            sb.Append("IsConfident = " + IsConfident + ", ");
            sb.Append("Confidence = " + Confidence + ", ");
            sb.Append("RootFolderPosition = " + RootFolderPosition + ", ");
            sb.Append("SubfolderPosition = " + SubfolderPosition + ", ");
            sb.Append("DisplayName = " + DisplayName + ", ");
            sb.Append("RootFolderId = " + RootFolderId + ", ");
            sb.Append("FullPathWithoutClosest = " + FullPathWithoutClosest + ", ");
            sb.Append("ClosestSubfolder = " + ClosestSubfolder + ", ");
            sb.Append("Fields:");
            foreach (IField f in Fields)
            {
                sb.Append(" " + f + ",");
            }

            sb.Append(", ");
            sb.Append("PageObjects:");
            // The trailing comma is removed only when there are pages, so with none the output
            // ends "PageObjects:)".
            if (Pages.Count != 0)
            {
                foreach (IPage p in Pages)
                {
                    sb.Append(" " + p + ",");
                }

                // Drops the "," added by the last page. Example: " p1, p2,"
                // becomes " p1, p2".
                sb.Remove(sb.Length - 1, 1);
            }

            sb.Append(")");
            return sb.ToString();
        }
    }
}
