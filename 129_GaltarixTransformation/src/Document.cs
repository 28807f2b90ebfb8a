/*
 * Presents one row of the documents table as a bindable document object. Scalar properties read
 * the row through BackendShared.GetDataRowValue, so a deleted row still answers, and their setters
 * write to the row, which changes its RowState and therefore Modified. Pages are rebuilt from the
 * page child rows on each access. The XDocument is loaded from AbsoluteFilename on first use and
 * kept until UnloadDocument, with its own modified flag. The static helpers write page rows and
 * the XML description for an XDocument, and the import in BackendShared uses them too.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Galtarix.Cascade.XDoc;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
    /// <summary>
    /// A document of a document set over its row in the set's DataSet: file, class, confirmation,
    /// folder and sequence are the row's columns, the pages are its page rows and the key-value
    /// pairs its mappings. The XDocument is loaded from its file when first asked for.
    /// </summary>
    public class Document : BatchTreeItem, IDocument
    {
        private readonly DocumentSet _documentSet;
        /// <summary>
        /// Null until XDocument is first read, and null again after an unload.
        /// </summary>
        private CscXDocument _xDocument;
        private IKeyValuePairCollection _keyValuePairs;
        /// <summary>
        /// Set only through SetModified and cleared by UnloadDocument. It marks changes to the
        /// loaded XDocument, not to the row.
        /// </summary>
        private bool _modified;

        /// <summary>
        /// The row must sit in a table of the set's DataSet, because the class, pages and key
        /// values are reached through DocDataRow.Table.DataSet and its relations.
        /// </summary>
        internal Document(DocumentSet documentSet, DataRow docDataRow)
        {
            _documentSet = documentSet;
            DocDataRow = docDataRow;
        }

        public DataRow DocDataRow { get; }

        /// <summary>True once the document's row has been deleted from its set.</summary>
        public bool IsDeleted => DocDataRow.RowState == DataRowState.Deleted || DocDataRow.RowState == DataRowState.Detached;

        public long ID => BackendShared.GetDataRowValue<long>(DocDataRow, Constants.Col_Document_GlobalDocID);

        /// <summary>
        /// Filename and FileName differ only in case: the first gives the stored relative path and
        /// the second the absolute one.
        /// </summary>
        public string Filename => RelativeFilename;

        public string FileName => AbsoluteFilename;

        public string RelativeFilename => BackendShared.GetDataRowValue<string>(DocDataRow, Constants.Col_Document_Filename);

        /// <summary>
        /// A rooted stored path is used as it is; otherwise it is joined to the set's BaseDir, so
        /// C:\set and sub\a.xdc give C:\set\sub\a.xdc. Without a BaseDir the path stays relative.
        /// </summary>
        public string AbsoluteFilename => Path.IsPathRooted(RelativeFilename) ? RelativeFilename : Path.Combine(_documentSet.BaseDir ?? string.Empty, RelativeFilename);

        public string Classname
        {
            get
            {
                var classId = BackendShared.GetDataRowValue<long>(DocDataRow, Constants.Col_Document_ClassID);
                // A class ID of -1, which is written for an empty class name, finds no row and
                // reads as an empty name.
                var classRow = DocDataRow.Table.DataSet.Tables[Constants.TableName_Classes].Rows.Find(classId);
                return classRow == null ? string.Empty : classRow.Field<string>(Constants.Col_Classes_Classname);
            }

            set
            {
                // An empty name stores -1, and a new name adds a class row.
                DocDataRow[Constants.Col_Document_ClassID] = BackendShared.GetClassIdOrCreateNew(value, DocDataRow.Table.DataSet.Tables[Constants.TableName_Classes]);
                OnPropertyChanged(() => Classname);
            }
        }

        public bool IsConfirmed
        {
            get { return BackendShared.GetDataRowValue<bool>(DocDataRow, Constants.Col_Document_Confirmed); }
            // Writing the column leaves the row in the Modified state, which Modified reports
            // until the changes are accepted.
            set { DocDataRow[Constants.Col_Document_Confirmed] = value; OnPropertyChanged(() => IsConfirmed); }
        }

        public long ParentFolderID
        {
            get { return BackendShared.GetDataRowValue<long>(DocDataRow, Constants.Col_Document_ParentFolderID); }
            set { DocDataRow[Constants.Col_Document_ParentFolderID] = value; OnPropertyChanged(() => ParentFolderID); }
        }

        public FolderInfo ParentFolderInfo => _documentSet.AllDocumentsSubSet.GetCachedFolderInfo(ParentFolderID);

        public long SequenceNumber
        {
            get { return BackendShared.GetDataRowValue<long>(DocDataRow, Constants.Col_Document_SequenceNumber); }
            set { DocDataRow[Constants.Col_Document_SequenceNumber] = value; }
        }

        /// <summary>
        /// The document's place in the all-documents list.
        /// </summary>
        public int FlatIndex => _documentSet.AllDocumentsSubSet.Documents.IndexOf(this);

        /// <summary>
        /// Created once and then kept, working over this document's row.
        /// </summary>
        public IKeyValuePairCollection KeyValuePairs => _keyValuePairs ?? (_keyValuePairs = new KeyValuePairCollection(this, DocDataRow));

        public MetadataDictionary Metadata { get; } = new MetadataDictionary();

        /// <summary>
        /// Every access builds a new list of new PageInfo objects, sorted by PageIndex. The list
        /// reflects page rows added or removed since the last call, and changing the list itself
        /// does not touch the rows.
        /// </summary>
        public IPageCollection Pages => new PageCollection(DocDataRow.GetChildRows(Constants.TableRelationPages)
            .OrderBy(row => row.Field<int>(Constants.Col_PageInfo_PageIndex))
            .Select(row => (IPageInfo)new PageInfo(this, row)).ToList());

        public CscXDocument XDocument
        {
            get
            {
                if (_xDocument == null)
                {
                    // The document is loaded into a local first, so a failed Load leaves the field
                    // null and the next read tries again.
                    var xDocument = new CscXDocumentClass();
                    xDocument.Load(AbsoluteFilename);
                    _xDocument = xDocument;
                }

                return _xDocument;
            }
        }

        public bool IsDocumentLoaded => _xDocument != null;

        /// <summary>
        /// A modified flag set while no XDocument is loaded does not count.
        /// </summary>
        public bool XDocModified => _xDocument != null && _modified;

        /// <summary>
        /// Also true for a row that has been added, changed or deleted; rows loaded through
        /// CreateDataSet start out Unchanged.
        /// </summary>
        public bool Modified => _modified || DocDataRow.RowState != DataRowState.Unchanged;

        public IDocumentSet OwnerDocumentSet => _documentSet;

        public bool IsProtectedDocument => BackendShared.GetDataRowValue<bool>(DocDataRow, Constants.Col_Document_Encrypted);

        public void UpdateMetaData(CscXDocument xDocument)
        {
            var pageCount = xDocument.CDoc.Pages.Count;
            var xmlRepresentation = GetXmlRepresentation(xDocument, _documentSet.BaseDir);
            // Each column is written only when its value differs, so a call that brings nothing
            // new leaves the row's state as it was. The page count is compared as a boxed int,
            // which matches the int column.
            if (!Equals(DocDataRow[Constants.Col_Document_PageCount], pageCount))
            {
                DocDataRow[Constants.Col_Document_PageCount] = pageCount;
            }

            if (!Equals(DocDataRow[Constants.Col_Document_XmlRepr], xmlRepresentation))
            {
                DocDataRow[Constants.Col_Document_XmlRepr] = xmlRepresentation;
            }
        }

        public void SetModified(bool newVal)
        {
            _modified = newVal;
            OnPropertyChanged(() => Modified);
        }

        /// <summary>
        /// The XDocument and the document share a single flag.
        /// </summary>
        public void SetXDocModified(bool newVal) => SetModified(newVal);

        /// <summary>
        /// Lets go of the loaded XDocument; a modified one stays loaded unless forced.
        /// </summary>
        public void UnloadDocument(bool force = false)
        {
            // If nothing is loaded, or the XDocument has unsaved changes and force is not set, the
            // XDocument stays loaded.
            if (_xDocument == null || (_modified && !force))
            {
                return;
            }

            _xDocument = null;
            _modified = false;
        }

        public Dictionary<string, List<IPageInfo>> GetSourceFiles(bool includeImages, bool includeBitonalImages)
        {
            var result = new Dictionary<string, List<IPageInfo>>(StringComparer.OrdinalIgnoreCase);
            foreach (var page in Pages)
            {
                // A page without an image file lists its text file. A page with an image file
                // lists it only when includeImages is set, and the null left for an excluded image
                // is filtered out below.
                var names = new List<string> { string.IsNullOrEmpty(page.RelativeImageFilename) ? page.AbsoluteTextFilename : includeImages ? page.AbsoluteImageFilename : null };
                if (includeBitonalImages && !string.IsNullOrEmpty(page.RelativeBitonalImageFilename))
                {
                    names.Add(page.AbsoluteBitonalImageFilename);
                }

                foreach (var name in names.Where(name => !string.IsNullOrEmpty(name)))
                {
                    // Names are grouped ignoring case, so pages that share a file end up under one
                    // entry: two pages of scan.tif with includeImages give one key holding both
                    // pages.
                    if (!result.TryGetValue(name, out var pages))
                    {
                        result[name] = pages = new List<IPageInfo>();
                    }

                    pages.Add(page);
                }
            }

            return result;
        }

        public Shared.DocumentType DocType
        {
            get
            {
                var page = Pages.FirstOrDefault();
                // A document with no pages counts as an XDocument, and one whose first page has no
                // image counts as text.
                if (page == null)
                {
                    return Shared.DocumentType.XDocument;
                }

                if (string.IsNullOrEmpty(page.RelativeImageFilename))
                {
                    return Shared.DocumentType.Text;
                }

                // The type comes from the first listed kind whose Contains accepts the first
                // page's image file name; if none does, the type is XDocument.
                var extension = new[] { Shared.FileExtensions.FileExtension.Pdf, Shared.FileExtensions.FileExtension.Tiff, Shared.FileExtensions.FileExtension.Jpeg, Shared.FileExtensions.FileExtension.Png, Shared.FileExtensions.FileExtension.Bitmap }
                    .FirstOrDefault(e => e.Contains(page.RelativeImageFilename));
                return extension == null ? Shared.DocumentType.XDocument : extension.Type;
            }
        }

        #region Extraction training conflicts and errors

        /// <summary>
        /// Made on first use by TrainingFiles, which passes the path as a delegate so that the
        /// current AbsoluteFilename is read each time.
        /// </summary>
        private ExtractionTrainingFiles _trainingFiles;

        /// <summary>The conflict and error files of extraction training beside the document's file.</summary>
        private ExtractionTrainingFiles TrainingFiles => _trainingFiles ?? (_trainingFiles = new ExtractionTrainingFiles(() => AbsoluteFilename, NotifyPropertyChanged));

        public string ExtractionTrainingConflictsFile
        {
            get { return TrainingFiles.ConflictsFile; }
            set { TrainingFiles.ConflictsFile = value; }
        }

        public string ExtractionTrainingConflicts
        {
            get { return TrainingFiles.Conflicts; }
            set { TrainingFiles.Conflicts = value; }
        }

        public bool ExtractionTrainingConflictInSynch => TrainingFiles.ConflictInSynch;

        public bool HasExtractionTrainingConflict => TrainingFiles.HasConflict;

        /// <summary>The text of the document's training error file; empty where it has none.</summary>
        public string ExtractionTrainingErrors => TrainingFiles.Errors;

        public void ReadConflictFile(bool forceRead) => TrainingFiles.ReadConflictFile(forceRead);

        public void ReadErrorFile(bool forceRead) => TrainingFiles.ReadErrorFile(forceRead);

        public void ClearConflictsAndErrors() => TrainingFiles.ClearConflictsAndErrors();

        #endregion

        public override ICollection<IBatchTreeItem> GetChildNodes()
        {
            // The tree children are the pages, built fresh from Pages on each call.
            return Pages.Cast<IBatchTreeItem>().ToList();
        }

        public void Dispose()
        {
            // Forcing the unload drops the XDocument even when it has been modified.
            UnloadDocument(true);
        }

        #region Static helpers

        /// <summary>
        /// Adds page rows for count pages of the XDocument from the first page on: each page's
        /// source file (relative to the base directory), index in it, rotation and image figures.
        /// </summary>
        public static void AddXDocPages(CscXDocument xDoc, int firstPage, int count, DataRow docRow, DataTable pagesTable, string baseDir)
        {
            // docRow must already be in its table with its generated ID, because each page row's
            // foreign key points to it.
            var globalDocId = docRow.Field<long>(Constants.Col_Document_GlobalDocID);
            for (var pageIndex = firstPage; pageIndex < firstPage + count; pageIndex++)
            {
                var page = xDoc.CDoc.Pages[pageIndex];
                var isText = xDoc.CDoc.SourceFiles[page.IndexOfSourceFile].FileType == "TEXT";
                var relativeFileName = BackendShared.GenerateRelativePath(baseDir, page.SourceFileName);
                var row = pagesTable.NewRow();
                row[Constants.Col_PageInfo_GlobalDocID] = globalDocId;
                // Indexes restart at 0 within each call: firstPage 2 with count 3 writes XDocument
                // pages 2, 3 and 4 as page indexes 0, 1 and 2.
                row[Constants.Col_PageInfo_PageIndex] = pageIndex - firstPage;
                // A page from a TEXT source file fills only the text file name and gets an image
                // file index of -1. Any other page fills the image file name and its page index
                // within that file.
                row[Constants.Col_PageInfo_ImageFilename] = isText ? string.Empty : relativeFileName;
                row[Constants.Col_PageInfo_TextFilename] = isText ? relativeFileName : string.Empty;
                row[Constants.Col_PageInfo_ImageFileIndex] = isText ? -1 : page.PageIndexInSourceFile;
                // There is no bitonal image yet, so it starts empty and uninitialized.
                row[Constants.Col_PageInfo_BitonalImageFilename] = string.Empty;
                row[Constants.Col_PageInfo_Rotation] = (long)page.Rotation;
                row[Constants.Col_PageInfo_Ignore] = false;
                row[Constants.Col_PageInfo_IsBitonalInitialized] = false;
                row[Constants.Col_PageInfo_XResolution] = page.XRes;
                row[Constants.Col_PageInfo_YResolution] = page.YRes;
                row[Constants.Col_PageInfo_ImageWidth] = page.Width;
                row[Constants.Col_PageInfo_ImageHeight] = page.Height;
                row[Constants.Col_PageInfo_BitsPerPixel] = page.BitsPerPixel;
                pagesTable.Rows.Add(row);
            }
        }

        /// <summary>
        /// The document's flattened description kept in its row: its file (relative to the base
        /// directory), class, page count and source files.
        /// </summary>
        public static string GetXmlRepresentation(CscXDocument xDoc, string baseDir)
        {
            // Null file names and class names become empty attribute values, because an XAttribute
            // cannot hold null.
            var element = new XElement("document",
                new XAttribute("file", BackendShared.GenerateRelativePath(baseDir, xDoc.FileName) ?? string.Empty),
                new XAttribute("class", xDoc.ExtractionClass ?? string.Empty),
                new XAttribute("pages", xDoc.CDoc.Pages.Count));
            for (var i = 0; i < xDoc.CDoc.SourceFiles.Count; i++)
            {
                var sourceFile = xDoc.CDoc.SourceFiles[i];
                element.Add(new XElement("source", new XAttribute("file", BackendShared.GenerateRelativePath(baseDir, sourceFile.FileName) ?? string.Empty), new XAttribute("type", sourceFile.FileType ?? string.Empty)));
            }

            // The text is written without formatting, on one line, so UpdateMetaData's string
            // comparison sees the same text for the same document.
            return element.ToString(SaveOptions.DisableFormatting);
        }

        /// <summary>
        /// The value that a column shows for a document: its metadata value when the column names
        /// a key, else the property at the column's binding path. For sorting, an empty text counts
        /// as no value.
        /// </summary>
        public static object GetDocumentPropertyValue(IDocument document, ColumnDefinition column, bool forSorting)
        {
            object value = null;
            // A metadata key takes precedence over a binding path. A null column, or one with
            // neither, gives null.
            if (column != null && !string.IsNullOrEmpty(column.MetadataKey))
            {
                value = document.KeyValuePairs.Contains(column.MetadataKey) ? document.KeyValuePairs[column.MetadataKey] : null;
            }
            else if (column != null && !string.IsNullOrEmpty(column.BindingPath))
            {
                // The binding path is read as the name of a public property of the document's
                // runtime type; an unknown name gives null.
                value = document.GetType().GetProperty(column.BindingPath)?.GetValue(document);
            }

            // For sorting, an empty string becomes null, so empty values and missing values sort
            // together.
            return forSorting && value is string && string.IsNullOrEmpty((string)value) ? null : value;
        }

        /// <summary>
        /// The source file type that an XDocument imports a file of this document type as.
        /// </summary>
        public static string GetXdocSourceFileTypeByDocumentType(Shared.DocumentType documentType)
        {
            // Text maps to TEXT, both PDF types map to PDF, and every other type, images and
            // XDocument alike, maps to TIFF.
            switch (documentType)
            {
                case Shared.DocumentType.Text:
                    return "TEXT";
                case Shared.DocumentType.PDF:
                case Shared.DocumentType.DocumentTypePdfCdocImageOnly:
                    return "PDF";
                default:
                    return "TIFF";
            }
        }

        #endregion
    }

    /// <summary>
    /// The pages of a document, in page order.
    /// </summary>
    public class PageCollection : BindingList<IPageInfo>, IPageCollection
    {
        /// <summary>
        /// BindingList wraps the given list, so the pages keep the order in which Document.Pages
        /// sorted them.
        /// </summary>
        public PageCollection(IList<IPageInfo> pages)
            : base(pages)
        {
        }
    }
}
