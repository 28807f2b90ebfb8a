/*
 * Defines the names used for an in-memory relational schema of documents, pages, classes, folders,
 * global settings, document subsets, subset mappings, key values and key-value mappings. It also
 * holds constraint and relation names, backend file names and reserved IDs. Table names come from
 * TablesName and column names from one header array per table. Every public TableName_ and Col_
 * field reads its string by array position, so reordering or inserting an entry silently changes
 * what the following constants hold. Static readonly fields are initialized in textual order, so
 * each array must stay above the fields that index it; otherwise the index runs against a null
 * array and type initialization fails.
 */
using System.Linq;

namespace Galtarix.Transformation
{
    public class Constants
    {
        /// <summary>
        /// Pay attention when changing the tables. For a refactoring of the tables:
        /// - Change every identifiers which contain the table name. For instance for the
        /// table "document", change (because the table is used as execution context):
        /// - TableName_Document = "Document" -> TableName_DocumentTables = "Document"
        /// - Rename the whole section "TableName_Document" -> "TableName_DocumentTables"
        /// - Rename the column identifiers "Header_Col_Document" -> "Header_Col_DocumentTables"
        /// -> If it's only a name change, there is no need to change the column names internally
        /// - Change the tablesName constant in this section
        /// </summary>
        internal static readonly string[] TablesName = new string[] {
            "Document",
            "PageInfo",
            "Classes",
            "Folder",
            "Globals",
            "SubSets",
            "SubSetMapping",
            "KeyValues",
            "KeyValuesMappings"
        };

        /// <summary>
        /// Column order of the Document table: twelve entries, indices 0 to 11, each read by
        /// exactly one Col_Document_ field below. Inserting a name in the middle shifts every later
        /// Col_Document_ constant onto the wrong column.
        /// </summary>
        internal static readonly string[] T_Documents_Header = new string[]
        {
            "GlobalDocID",
            "DocSetDocID",
            "Filename",
            "PageCount",
            "ClassID",
            "Confirmed",
            "ReadOnly",
            "ParentFolderID",
            "SequenceNumber",
            "Attachment",
            "XmlRepr",
            "Encrypted"
        };
        /// <summary>
        /// Position 0 must stay the Document entry; inserting a table name before it moves every
        /// TableName_ field to a different string.
        /// </summary>
        public static readonly string TableName_Document = TablesName[0];
        /// <summary>
        /// The string "GlobalDocID" also appears in the PageInfo and SubSetMapping headers, while
        /// KeyValuesMappings spells it "GlobalDocId", so code must use each table's own Col_ field
        /// rather than assume one spelling.
        /// </summary>
        public static readonly string Col_Document_GlobalDocID = T_Documents_Header[0];
        public static readonly string Col_Document_DocSetDocID = T_Documents_Header[1];
        public static readonly string Col_Document_Filename = T_Documents_Header[2];
        public static readonly string Col_Document_PageCount = T_Documents_Header[3];
        public static readonly string Col_Document_ClassID = T_Documents_Header[4];
        public static readonly string Col_Document_Confirmed = T_Documents_Header[5];
        public static readonly string Col_Document_ReadOnly = T_Documents_Header[6];
        /// <summary>
        /// ParentFolderID and SequenceNumber share their strings with Folder table columns of the
        /// same name, but here they are columns of Document.
        /// </summary>
        public static readonly string Col_Document_ParentFolderID = T_Documents_Header[7];
        public static readonly string Col_Document_SequenceNumber = T_Documents_Header[8];
        /// <summary>
        /// This column contains some additional information from external (custom) services like workload.
        /// In the Xml tree each node with its data is contained in a XDocument within on column row.
        /// </summary>
        public static readonly string Col_Document_Attachment = T_Documents_Header[9];
        /// <summary>
        /// This column contains all data in the one row, which were flattened from tiff, file or folder.
        /// </summary>
        public static readonly string Col_Document_XmlRepr = T_Documents_Header[10];
        /// <summary>
        /// This column contains a flag if the file is encrypted or not.
        /// </summary>
        public static readonly string Col_Document_Encrypted = T_Documents_Header[11];



        /// <summary>
        /// Column order of the PageInfo table: sixteen entries, indices 0 to 15, each read by one
        /// Col_PageInfo_ field below. The trailing comments mark the two resolution entries as dots
        /// per inch.
        /// </summary>
        internal static readonly string[] T_PageInfo_Header = new string[]
        {
            "PageInfoID",
            "GlobalDocID",
            "ImageFilename",
            "PageIndex",
            "ImageFileIndex",
            "TextFilename",
            "BitonalImageFilename",
            "Rotation",
            "OrgPageInfoID",
            "Ignore",
            "IsBitonalInitialized",
            "XResolution",      //DPI X
            "YResolution",      //DPI Y
            "ImageWidth",
            "ImageHeight",
            "BitsPerPixel"
        };
        public static readonly string TableName_PageInfo = TablesName[1];
        public static readonly string Col_PageInfo_PageInfoID = T_PageInfo_Header[0];
        /// <summary>
        /// Index 1 holds "GlobalDocID", with the same spelling as the Document key column.
        /// </summary>
        public static readonly string Col_PageInfo_GlobalDocID = T_PageInfo_Header[1];
        // Can't rename this column. It's used in CSD 5.4
        public static readonly string Col_PageInfo_ImageFilename = T_PageInfo_Header[2];
        public static readonly string Col_PageInfo_PageIndex = T_PageInfo_Header[3];
        public static readonly string Col_PageInfo_ImageFileIndex = T_PageInfo_Header[4];
        public static readonly string Col_PageInfo_TextFilename = T_PageInfo_Header[5];
        public static readonly string Col_PageInfo_BitonalImageFilename = T_PageInfo_Header[6];
        public static readonly string Col_PageInfo_Rotation = T_PageInfo_Header[7];
        public static readonly string Col_PageInfo_OrgPageInfoID = T_PageInfo_Header[8];
        public static readonly string Col_PageInfo_Ignore = T_PageInfo_Header[9];
        public static readonly string Col_PageInfo_IsBitonalInitialized = T_PageInfo_Header[10];
        public static readonly string Col_PageInfo_XResolution = T_PageInfo_Header[11];
        public static readonly string Col_PageInfo_YResolution = T_PageInfo_Header[12];
        public static readonly string Col_PageInfo_ImageWidth = T_PageInfo_Header[13];
        public static readonly string Col_PageInfo_ImageHeight = T_PageInfo_Header[14];
        public static readonly string Col_PageInfo_BitsPerPixel = T_PageInfo_Header[15];


        /// <summary>
        /// This array is read only further down, by the Col_KeyValues_ fields. Sitting above them
        /// in the file is what lets static initialization find it already filled.
        /// </summary>
        internal static readonly string[] T_KeyValues_Header = new string[]
        {
            "Id",
            "Name"
        };


        /// <summary>
        /// Four KeyValuesMappings columns. "GlobalDocId" is written with a lower-case d here,
        /// unlike Document and PageInfo, and "Id" is also the name of the KeyValues key column.
        /// </summary>
        internal static readonly string[] T_KeyValuesMapping_Header = new string[]
        {
            "Id",
            "GlobalDocId",
            "KeyId",
            "Value"
        };


        /// <summary>
        /// Two columns of the Classes table, read by position by Col_Classes_ClassID and
        /// Col_Classes_Classname.
        /// </summary>
        internal static readonly string[] T_Classes_Header = new string[]
        {
            "ClassID",
            "Classname"
        };
        public static readonly string TableName_Classes = TablesName[2];
        public static readonly string Col_Classes_ClassID = T_Classes_Header[0];
        public static readonly string Col_Classes_Classname = T_Classes_Header[1];
        


        /// <summary>
        /// This array is private, unlike most header arrays here, so code outside this class
        /// reaches the Folder columns only through the Col_Folder_ fields.
        /// </summary>
        private static readonly string[] T_Folders_Header = new string[]
        {
            "FolderID",
            "ParentFolderID",
            "SequenceNumber",
            "DisplayName",
            "XmlRepr"
        };
        public static readonly string TableName_Folder = TablesName[3];
        public static readonly string Col_Folder_FolderID = T_Folders_Header[0];
        public static readonly string Col_Folder_ParentFolderID = T_Folders_Header[1];
        public static readonly string Col_Folder_SequenceNumber = T_Folders_Header[2];
        public static readonly string Col_Folder_DisplayName = T_Folders_Header[3];
        public static readonly string Col_Folder_XmlRepr = T_Folders_Header[4];


        /// <summary>
        /// Col_Globals_AllDocSubSetName reads index 0, whose string is "AllDocumentsDocSetname", so
        /// the constant's name and the stored column name differ.
        /// </summary>
        private static readonly string[] T_Globals_Header = new string[]
        {
            "AllDocumentsDocSetname",
            "DefaultDocSubSetIndex",
            "ReadOnly"
        };
        public static readonly string TableName_Globals = TablesName[4];
        public static readonly string Col_Globals_AllDocSubSetName = T_Globals_Header[0];
        public static readonly string Col_Globals_DefaultDocSubSetIndex = T_Globals_Header[1];
        public static readonly string Col_Globals_ReadOnly = T_Globals_Header[2];



        /// <summary>
        /// Backs the SubSets table (TablesName[5]) despite its different name. Outside this class
        /// it is private, so reach it only through the Col_SubSets_ fields.
        /// </summary>
        private static readonly string[] T_DocumentSets_Header = new string[]
        {
            "ID",
            "Name",
            "Ignore"
        };
        // DocumentSubset Table
        public static readonly string TableName_SubSets = TablesName[5];
        public static readonly string Col_SubSets_ID = T_DocumentSets_Header[0];
        public static readonly string Col_SubSets_Name = T_DocumentSets_Header[1];
        public static readonly string Col_SubSets_Ignore = T_DocumentSets_Header[2];



        /// <summary>
        /// Index 2 is stored as "DocSubSetID" but exposed as Col_SubSetMapping_SubSetId.
        /// </summary>
        internal static readonly string[] T_SubSetMapping_Header = new string[]
        {
            "ID",
            "GlobalDocID",
            "DocSubSetID",
            "SequenceNumber"
        };
        // DocumentSubsetMapping Table
        public static readonly string TableName_SubSetMapping = TablesName[6];
        public static readonly string Col_SubSetMapping_Id = T_SubSetMapping_Header[0];
        public static readonly string Col_SubSetMapping_GlobalDocId = T_SubSetMapping_Header[1];
        public static readonly string Col_SubSetMapping_SubSetId = T_SubSetMapping_Header[2];
        public static readonly string Col_SubSetMapping_SequenceNumber = T_SubSetMapping_Header[3];
        // KeyValue Table
        public static readonly string TableName_KeyValues = TablesName[7];
        public static readonly string Col_KeyValues_Id = T_KeyValues_Header[0];
        public static readonly string Col_KeyValues_Name = T_KeyValues_Header[1];
        // KeyValuesMapping Table
        public static readonly string TableName_KeyValuesMappings = TablesName[8];
        public static readonly string Col_KeyValuesMappings_Id = T_KeyValuesMapping_Header[0];
        public static readonly string Col_KeyValuesMappings_GlobalDocId = T_KeyValuesMapping_Header[1];
        public static readonly string Col_KeyValuesMappings_KeyId = T_KeyValuesMapping_Header[2];
        public static readonly string Col_KeyValuesMappings_Value = T_KeyValuesMapping_Header[3];



        // Constraints
        public static readonly string ForeignKeyConstraint_DocID = "ForeignKeyDocID";

        /// <summary>
        /// These constraint names are plain identifiers whose strings do not all match their field
        /// names; for example, ForeignKeyConstraintSubSetMapping holds "ForeignKeySubSetMapping".
        /// Lookups by name must therefore go through these fields, not retyped literals.
        /// </summary>
        public static readonly string ForeignKeyConstraintKeyValuesMappingDocument = "ForeignKeyConstraintKeyValuesMappingDocument";
        public static readonly string ForeignKeyConstraintKeyValuesMappingsKeyValue = "ForeignKeyConstraintKeyValuesMappingsKeyValue";
        public static readonly string ForeignKeyConstraintSubSetMapping = "ForeignKeySubSetMapping";
        public static readonly string UniqueConstraintDocIdPageIndex = "UniqueConstarintDocIDPageIndex";
        // TableRelations
        public static readonly string TableRelationPages = "PagesRelation";
        /// <summary>
        /// Relation strings also differ in spelling and case from their field names; this one
        /// starts with a lower-case k.
        /// </summary>
        public static readonly string TableRelationKeyValuePairs = "keyValuePairsRelation";
        public static readonly string TableRelationClasses = "ClassesRelation";
        public static readonly string TableRelationSubSetMapping = "SubSetMappingRelation";
        public static readonly string TableRelationSubSetMappingSubSet = "SubSettMappingSubSetRelation";
        public static readonly string TableRelationKeyValuesMappingDocument = "KeyValuesMappingDocumentRelation";
        public static readonly string TableRelationKeyValuePairsMappingKeyId = "KeyValuesMappingKeyIdRelation";

        public static readonly string BackendXFolderFilename = "Folder.xfd";
        /// <summary>
        /// This is a fixed literal, separate from DefaultDocSubSetName, which is read from
        /// Constants_lng instead.
        /// </summary>
        public static readonly string DEFAULT_DOCSUBSET_NAME = "XFolder";
        // SQLite
        /// <summary>
        /// This is the default filename for the internal DB
        /// </summary>
        public static readonly string BackendSQLiteFilename = "DocStorage.ds";
        /// <summary>
        /// Gets the name for the DocSubSet, which contains all Documents. That's not the same DocSubSet as 
        /// ALLDOCUMENTDOCSUBSETINDEX !
        /// </summary>
        public static readonly string AllDocumentsDocSubSetName = Constants_lng.AllDocumentsDocSetName;
        /// <summary>
        /// Gets the default document subset to add documents, which are not already added to an existing subset document.
        /// </summary>
        public static readonly string DefaultDocSubSetName = Constants_lng.GeneralDocSetName;
        public static readonly long SequenceStepSize = 1000;
        /// <summary>
        /// The root folder has ID -1, and its parent is recorded as -2 through
        /// RootFolderParentFolderID.
        /// </summary>
        public static readonly long RootFolderID = -1;
        public static readonly long DefaultSubSetID = 1;
        /// <summary>
        /// This has the same value, -2, as RootFolderParentFolderID, so a bare -2 only has meaning
        /// together with the column it came from.
        /// </summary>
        public static readonly long AllDocumentsSubSetID = -2;
        public static readonly long RootFolderParentFolderID = -2;
        /// <summary>
        /// Sub-directory names for image (.IMG) and text (.OCR) meta files of a training set.
        /// </summary>
        public static string TrainingSetTifMetaFileSubDirectory = ".IMG";
        public static readonly string TrainingSetTxtMetaFileSubDirectory = ".OCR";

        public static readonly string DocSourceIDDictKey = "SourceDocID";

        public static readonly string DefaultNameForObsoleteClasses = "DepreciateClassname";

        public static readonly string FolderNodeName = "folder";

        public static readonly string NewXDocBaseFilename = "newXDoc.xdc";
    }
}
