// The data layer's model (Galtarix.CEBPM.DataLayer.Implementation.Model): the objects that the
// migration fills from the source data and keeps, protobuf-net serialized, in the destination
// rows (document and folder properties, pages, fields with tables, binary references).
using System;
using System.Collections.Generic;
using Galtarix.CEBPM.DataLayer.Api;
using Galtarix.CEBPM.DataLayer.Implementation.ChangeTracking;
using Galtarix.CEBPM.DataLayer.Implementation.Model.FieldData;
using Galtarix.CEBPM.DataLayer.Implementation.Model.OcrData;
using ProtoBuf;

namespace Galtarix.CEBPM.DataLayer.Implementation.Model
{
    /// <summary>
    /// With ImplicitFields.AllPublic, protobuf-net numbers the public properties itself in
    /// alphabetical order of their names, so here Id is 1, Name 2, NameTemplate 3 and Version 4.
    /// Adding or renaming a property can renumber the others, and rows already written would then
    /// read back into the wrong members.
    /// </summary>
    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class DocumentType
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public string NameTemplate { get; set; }
        public double Version { get; set; }
    }

    /// <summary>
    /// Same members, and so the same implicit numbers, as DocumentType. Because it is a separate
    /// type, changing one contract leaves the other's stored form as it is.
    /// </summary>
    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class FolderType
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public string NameTemplate { get; set; }
        public double Version { get; set; }
    }

    /// <summary>
    /// Numbered implicitly as Id 1 and Version 2.
    /// </summary>
    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class DocumentTypeVariantIdentity
    {
        public string Id { get; set; }
        public double Version { get; set; }
    }

    /// <summary>
    /// A binary object that a document, page or folder holds: where its content lies and how.
    /// </summary>
    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class BinaryData
    {
        /// <summary>
        /// InternalId carries its own contract with Value as field 1. A default InternalId has
        /// Value 0.
        /// </summary>
        public InternalId InternalId { get; set; }
        public long Length { get; set; }
        public string ContentReference { get; set; }
        /// <summary>
        /// DbValue packs the store number in the low byte with flags 0x100 (encrypted) and 0x200
        /// (external). For example, BinaryContentSource.Create(1, false, true) gives 1 | 0x100 =
        /// 257.
        /// </summary>
        public Atoms.BinaryContentSource ContentSource { get; set; }
        public bool IsDeleted { get; set; }
        public bool IsOrphan { get; set; }
        public string MimeType { get; set; }
    }

    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class FolderBinaryReferences
    {
        /// <summary>
        /// Starts as an empty dictionary rather than null, so entries can be added to a new
        /// instance at once.
        /// </summary>
        public ChangeTrackingDictionary<string, BinaryData> BinaryExtensions { get; set; } = new ChangeTrackingDictionary<string, BinaryData>();
    }

    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class PageBinaryReferences
    {
        /// <summary>
        /// SourceFile and TextLines stay null until set; only the two dictionaries below start out
        /// empty.
        /// </summary>
        public BinaryData SourceFile { get; set; }
        public BinaryData TextLines { get; set; }
        public ChangeTrackingDictionary<string, BinaryData> BinaryExtensions { get; set; } = new ChangeTrackingDictionary<string, BinaryData>();
        public ChangeTrackingDictionary<string, BinaryData> Renditions { get; set; } = new ChangeTrackingDictionary<string, BinaryData>();
    }

    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class DocumentBinaryReferences
    {
        public BinaryData SourceFile { get; set; }
        public ChangeTrackingDictionary<string, BinaryData> BinaryExtensions { get; set; } = new ChangeTrackingDictionary<string, BinaryData>();
        /// <summary>
        /// A page's binaries are reached by string key here; PageModel holds no binary references
        /// of its own.
        /// </summary>
        public ChangeTrackingDictionary<string, PageBinaryReferences> PageBinaries { get; set; } = new ChangeTrackingDictionary<string, PageBinaryReferences>();
    }

    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class FolderPlainPropertiesData
    {
        public string Description { get; set; }
        public string DisplayName { get; set; }
        public string NamingCustomText { get; set; }
        public bool Valid { get; set; }
        public bool ValidateAllPerformed { get; set; }
        public bool Verified { get; set; }
        public bool ReviewValid { get; set; }
        public bool ReviewForceValid { get; set; }
        public string ErrorDescription { get; set; }
        public FolderType FolderType { get; set; }
        public int Tag { get; set; }
        /// <summary>
        /// These three dictionaries have no initializer. They are null on a new instance and after
        /// CreateForNewFolder, unlike PageModel.TextExtensions, so check for null before adding.
        /// </summary>
        public ChangeTrackingDictionary<string, bool> ActivityVariantValidityStates { get; set; }
        public ChangeTrackingDictionary<string, bool> ActivityVariantVerificationStates { get; set; }
        public ChangeTrackingDictionary<string, string> TextExtensions { get; set; }

        /// <summary>
        /// A new folder: valid until validation says otherwise, with no type yet.
        /// </summary>
        public static FolderPlainPropertiesData CreateForNewFolder() => new FolderPlainPropertiesData { Valid = true, FolderType = new FolderType() };
    }

    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class DocumentPlainPropertiesData
    {
        /// <summary>
        /// There are three separate DocumentType slots. CreateNew fills only this one and leaves
        /// the other two null.
        /// </summary>
        public DocumentType DocumentType { get; set; }
        public DocumentType OriginalDocumentType { get; set; }
        public DocumentType OriginalTypeBeforeRedirection { get; set; }
        public DocumentTypeVariantIdentity DocumentTypeVariantIdentity { get; set; }
        public string DocumentTypeVariantName { get; set; }
        public DocumentGroupInfo DocumentGroupInfo { get; set; }
        public string DisplayName { get; set; }
        public bool Valid { get; set; }
        public bool ValidateAllPerformed { get; set; }
        public bool Verified { get; set; }
        public bool ReviewValid { get; set; }
        public bool ReviewForceValid { get; set; }
        public string ReviewForceValidReason { get; set; }
        public string ErrorDescription { get; set; }
        public bool Rejected { get; set; }
        public bool RejectedByFailure { get; set; }
        public string RejectionReason { get; set; }
        public bool SeparationProceeded { get; set; }
        public bool ClassificationUnconfident { get; set; }
        public bool IsReclassified { get; set; }
        public OnlineLearningOptions OnlineLearningOptions { get; set; }
        public string OnlineLearningComments { get; set; }
        public bool ForceClassificationOnlineLearning { get; set; }
        /// <summary>
        /// Null on a new instance, as in the folder data; only ClassificationResults below starts
        /// as an empty list.
        /// </summary>
        public ChangeTrackingDictionary<string, bool> ActivityVariantValidityStates { get; set; }
        public ChangeTrackingDictionary<string, bool> ActivityVariantVerificationStates { get; set; }
        public IList<ClassificationResult> ClassificationResults { get; set; } = new List<ClassificationResult>();

        /// <summary>
        /// A new document: valid until validation says otherwise, with no type yet.
        /// </summary>
        public static DocumentPlainPropertiesData CreateNew() => new DocumentPlainPropertiesData { Valid = true, DocumentType = new DocumentType() };
    }

    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class PageRendition
    {
        public string Name { get; set; }
        /// <summary>
        /// System.Drawing.Size has no contract of its own. It is written through SizeSurrogate,
        /// which stores it as width and height once RegisterSurrogate has run.
        /// </summary>
        public System.Drawing.Size Size { get; set; }
        public float HorizontalResolution { get; set; }
        public float VerticalResolution { get; set; }
    }

    /// <summary>
    /// A page of a document, with its classification results, sticky notes, barcodes and
    /// renditions; its binaries are in the document's binary references.
    /// </summary>
    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class PageModel
    {
        public string Id { get; set; }
        public bool Rejected { get; set; }
        public bool RejectedByFailure { get; set; }
        public string RejectionReason { get; set; }
        public RotationType Rotation { get; set; }
        public bool SplitPage { get; set; }
        public PageSide Side { get; set; }
        public string SheetId { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
        public float HorizontalResolution { get; set; }
        public float VerticalResolution { get; set; }
        /// <summary>
        /// These four collections start empty. PageRenditions is a list of pairs rather than a
        /// dictionary, so it keeps insertion order and can hold the same key twice.
        /// </summary>
        public List<StickyNote> StickyNotes { get; set; } = new List<StickyNote>();
        public List<Barcode> Barcodes { get; set; } = new List<Barcode>();
        public List<KeyValuePair<string, PageRendition>> PageRenditions { get; set; } = new List<KeyValuePair<string, PageRendition>>();
        public ChangeTrackingDictionary<string, string> TextExtensions { get; set; } = new ChangeTrackingDictionary<string, string>();
        /// <summary>
        /// The three classification lists stay null until their setters below run.
        /// </summary>
        public IList<ClassificationResult> LayoutClassificationResults { get; set; }
        public IList<ClassificationResult> ContentClassificationResults { get; set; }
        public IList<ClassificationResult> TdsClassificationResults { get; set; }

        /// <summary>
        /// Stores the caller's list itself, not a copy, so later changes to that list show in the
        /// page. Field.SetAlternatives, by contrast, copies.
        /// </summary>
        public void SetLayoutClassificationResults(IList<ClassificationResult> results) => LayoutClassificationResults = results;

        public void SetContentClassificationResults(IList<ClassificationResult> results) => ContentClassificationResults = results;

        public void SetTdsClassificationResults(IList<ClassificationResult> results) => TdsClassificationResults = results;
    }

    /// <summary>
    /// A field of a document: its value and state, where it was found, its alternatives, its table
    /// (for a table field) and the OCR words it came from.
    /// </summary>
    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class Field
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public FieldType FieldType { get; set; }
        public double Confidence { get; set; }
        public int Level { get; set; }
        public bool Inherited { get; set; }
        public string StringTag { get; set; }
        public int Tag { get; set; }
        public bool SuppressTraining { get; set; }
        public bool TrainingNeeded { get; set; }
        public bool UseForStatistics { get; set; }
        public bool UseInVerification { get; set; }
        public FieldVerificationMode VerificationMode { get; set; }
        public bool Verified { get; set; }
        public bool Valid { get; set; }
        public bool ForcedValid { get; set; }
        public string ForcedValidDescription { get; set; }
        public bool ExtractionConfident { get; set; }
        public string ErrorDescription { get; set; }
        public string Text { get; set; }
        public string ValidatedText { get; set; }
        public string DefaultValue { get; set; }
        /// <summary>
        /// These are nullable, unlike the int position members, so "no value" can be told apart
        /// from a zero date or 0.0.
        /// </summary>
        public DateTime? DateValue { get; set; }
        public double? DoubleValue { get; set; }
        public int PageIndex { get; set; }
        public int Left { get; set; }
        public int Top { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
        /// <summary>
        /// The Original members keep a second text, validity and rectangle beside the current ones.
        /// OriginalValid is nullable, while Valid is not.
        /// </summary>
        public string OriginalText { get; set; }
        public bool? OriginalValid { get; set; }
        public bool OriginalVerified { get; set; }
        public int OriginalPageIndex { get; set; }
        public int OriginalLeft { get; set; }
        public int OriginalTop { get; set; }
        public int OriginalWidth { get; set; }
        public int OriginalHeight { get; set; }
        public bool Preserve { get; set; }
        public bool ExcludeFromAnalytics { get; set; }
        public bool MaskValueInAnalytics { get; set; }
        public bool AllFieldChanges { get; set; }
        /// <summary>
        /// Set for a table field. It stays null otherwise unless a caller sets it.
        /// </summary>
        public Table Table { get; set; }
        /// <summary>
        /// Alternatives and OcrWordAssociations are null on a new instance, until SetAlternatives
        /// or SetOcrWordAssociations runs.
        /// </summary>
        public List<Alternative> Alternatives { get; set; }
        public List<int> OcrWordAssociations { get; set; }

        /// <summary>
        /// Returns the same Table object, not a copy, so changes made through either property are
        /// seen by both.
        /// </summary>
        public Table InternalTable => Table;

        /// <summary>
        /// Copies the sequence into a new list, enumerating it once. Later changes to the source
        /// are not seen, and a null argument throws ArgumentNullException from the List
        /// constructor.
        /// </summary>
        public void SetAlternatives(IEnumerable<Alternative> alternatives) => Alternatives = new List<Alternative>(alternatives);

        /// <summary>
        /// Copies the word ids in their given order, with the same copy and null behaviour as
        /// SetAlternatives.
        /// </summary>
        public void SetOcrWordAssociations(IEnumerable<int> wordIds) => OcrWordAssociations = new List<int>(wordIds);
    }

    /// <summary>
    /// The fields of a document or folder, in order.
    /// </summary>
    [ProtoContract]
    public class FieldsCollection
    {
        /// <summary>
        /// protobuf-net uses this parameterless constructor to make the instance it fills when
        /// reading.
        /// </summary>
        public FieldsCollection()
        {
        }

        public FieldsCollection(IEnumerable<Field> fields)
        {
            // Appends to the list that the initializer has already created, keeping the input's
            // order. A null sequence throws.
            Fields.AddRange(fields);
        }

        [ProtoMember(1)]
        public List<Field> Fields { get; set; } = new List<Field>();

        /// <summary>
        /// Writes this collection through ProtobufSerializer, that is RuntimeTypeModel.Default,
        /// into a fresh stream and returns a copy of the bytes written. An empty Fields list writes
        /// nothing, so the result is a zero-length array. Each field becomes one length-prefixed
        /// entry under field number 1.
        /// </summary>
        public byte[] SerializeToBytes()
        {
            using (var stream = new System.IO.MemoryStream())
            {
                Serialization.ProtobufSerializer<FieldsCollection>.Serialize(this, stream);
                return stream.ToArray();
            }
        }
    }
}

namespace Galtarix.CEBPM.DataLayer.Implementation.Model.FieldData
{
    /// <summary>
    /// Carries its own page and rectangle like Field. Implicit numbers run alphabetically:
    /// Confidence 1, Height 2, Left 3, PageIndex 4, Text 5, Top 6, Width 7.
    /// </summary>
    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class Alternative
    {
        public string Text { get; set; }
        public double Confidence { get; set; }
        public int PageIndex { get; set; }
        public int Left { get; set; }
        public int Top { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
    }

    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class PageRectangle
    {
        /// <summary>
        /// Needed so protobuf-net can create instances when reading.
        /// </summary>
        public PageRectangle()
        {
        }

        /// <summary>
        /// All five parameters are int, so swapped arguments compile without complaint. The order
        /// is page, left, top, width, height.
        /// </summary>
        public PageRectangle(int pageIndex, int left, int top, int width, int height)
        {
            PageIndex = pageIndex;
            Left = left;
            Top = top;
            Width = width;
            Height = height;
        }

        public int PageIndex { get; set; }
        public int Left { get; set; }
        public int Top { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
    }

    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class TableColumn
    {
        /// <summary>
        /// Needed so protobuf-net can create instances when reading.
        /// </summary>
        public TableColumn()
        {
        }

        /// <summary>
        /// Sets seven members. Tag, Sum, DoubleSum, StartPage, EndPage and the three analytics
        /// flags keep their defaults until set.
        /// </summary>
        public TableColumn(string gcid, string name, FieldType columnType, string defaultValue, int index, string formatter, bool alwaysValid)
        {
            Gcid = gcid;
            Name = name;
            ColumnType = columnType;
            DefaultValue = defaultValue;
            Index = index;
            Formatter = formatter;
            AlwaysValid = alwaysValid;
        }

        public string Gcid { get; set; }
        public string Name { get; set; }
        public FieldType ColumnType { get; set; }
        public string DefaultValue { get; set; }
        /// <summary>
        /// Stored as given. Nothing here checks it against the column's position in Table.Columns.
        /// </summary>
        public int Index { get; set; }
        public string Formatter { get; set; }
        public bool AlwaysValid { get; set; }
        public int Tag { get; set; }
        public int Sum { get; set; }
        public int DoubleSum { get; set; }
        public int StartPage { get; set; }
        public int EndPage { get; set; }
        public bool ExcludeFromAnalytics { get; set; }
        public bool MaskValueInAnalytics { get; set; }
        public bool AllFieldChanges { get; set; }
    }

    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class TableCell
    {
        /// <summary>
        /// Stored as given. Nothing here ties it to the cell's position in TableRow.CellsList.
        /// </summary>
        public int CellIndex { get; set; }
        public string Text { get; set; }
        public int PageIndex { get; set; }
        public int Left { get; set; }
        public int Top { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
        public bool ExtractionConfident { get; set; }
        public bool Valid { get; set; }
        public bool? OriginalValid { get; set; }
        public bool ForcedValid { get; set; }
        public string ForcedValidDescription { get; set; }
        public bool Verified { get; set; }
        public string ErrorDescription { get; set; }
        public DateTime? DateValue { get; set; }
        public double? DoubleValue { get; set; }
        public int Tag { get; set; }
        public string StringTag { get; set; }
        public double DoubleTag { get; set; }
        /// <summary>
        /// As a public property, Dirty is serialized too, so its value survives a round trip.
        /// </summary>
        public bool Dirty { get; set; }
    }

    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class TableRow
    {
        /// <summary>
        /// Stored as given. Table.LastRowId is a separate member that nothing in these classes
        /// updates when rows are added.
        /// </summary>
        public int Id { get; set; }
        public int PageIndex { get; set; }
        public int StartPage { get; set; }
        public int EndPage { get; set; }
        public int Tag { get; set; }
        public bool Valid { get; set; }
        public string ErrorDescription { get; set; }
        /// <summary>
        /// Starts empty, so cells can be added to a new row at once.
        /// </summary>
        public List<TableCell> CellsList { get; set; } = new List<TableCell>();
    }

    /// <summary>
    /// The table of a table field: its columns, rows (in their stored order) and page rectangles.
    /// </summary>
    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class Table
    {
        /// <summary>
        /// Needed so protobuf-net can create instances when reading. All three lists start empty.
        /// </summary>
        public Table()
        {
        }

        public Table(IEnumerable<TableColumn> columns)
        {
            // Copies the columns into a new list. RowsList and PageRectangles keep their empty
            // initial lists.
            Columns = new List<TableColumn>(columns);
        }

        public List<TableColumn> Columns { get; set; } = new List<TableColumn>();
        public List<TableRow> RowsList { get; set; } = new List<TableRow>();
        public List<PageRectangle> PageRectangles { get; set; } = new List<PageRectangle>();
        public int StartPage { get; set; }
        public int EndPage { get; set; }
        public int LastRowId { get; set; }
        public int Tag { get; set; }
        public bool Valid { get; set; }
        public string ErrorDescription { get; set; }

        /// <summary>
        /// Replaces the current list with a copy of the given rectangles rather than appending. A
        /// null argument throws.
        /// </summary>
        public void SetPageRectangles(IEnumerable<PageRectangle> rectangles) => PageRectangles = new List<PageRectangle>(rectangles);
    }
}

namespace Galtarix.CEBPM.DataLayer.Implementation.Model.OcrData
{
    /// <summary>
    /// Holds only a position (Left, Top), not a size, unlike Barcode. Timestamp is a plain,
    /// non-nullable DateTime.
    /// </summary>
    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class StickyNote
    {
        public string Author { get; set; }
        public string Text { get; set; }
        public DateTime Timestamp { get; set; }
        public int Left { get; set; }
        public int Top { get; set; }
    }

    /// <summary>
    /// Implicit numbers run alphabetically: BarcodeType 1, Height 2, Left 3, Orientation 4, Text 5,
    /// Top 6, Width 7.
    /// </summary>
    [ProtoContract(ImplicitFields = ImplicitFields.AllPublic)]
    public class Barcode
    {
        public string Text { get; set; }
        public BarcodeType BarcodeType { get; set; }
        public BarcodeOrientation Orientation { get; set; }
        public int Left { get; set; }
        public int Top { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
    }
}
