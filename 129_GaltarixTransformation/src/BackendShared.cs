/*
 * Builds and fills the in-memory DataSet behind a document set. The Create* table methods fix each
 * table's columns and key, CreateDataSet joins the tables with cascading relations and marks all
 * rows unchanged, and CreateEmptyDataSet adds the root folder, globals row and default subset that
 * a new set needs. The static lookups and additions read and extend those tables through their
 * generated IDs, and they read deleted rows from their original version. Import lists the .xdc
 * files under a directory and passes them to ParseFileListIntoDataSet, which loads each XDocument
 * and writes its document, page, subset-mapping and optional key-value rows into a fresh empty
 * DataSet.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using Galtarix.Cascade.XDoc;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
    /// <summary>
    /// What every storage of a document set shares: the tables of the set's DataSet and their
    /// relations, the lookups and additions on those tables, relative file names, and the import
    /// of a folder of XDocuments into a new DataSet.
    /// </summary>
    public abstract class BackendShared
    {
        protected BackendShared(IParagraphDetectionParams paragraphDetectionParams)
        {
            // A null argument is replaced by ParagraphDetectionParamsWrapper.Empty, so derived
            // classes read ParagraphDetectionParams without a null check.
            ParagraphDetectionParams = paragraphDetectionParams ?? ParagraphDetectionParamsWrapper.Empty;
        }

        protected IParagraphDetectionParams ParagraphDetectionParams { get; }

        #region Tables

        /// <summary>
        /// Columns are added in the order given, and positional Rows.Add calls depend on that
        /// order, as in CreateEmptyDataSet and the subset-mapping row of ParseFileListIntoDataSet.
        /// With a key column the table gets a single-column primary key, which Rows.Find and the
        /// relations need. With autoIncrement, NewRow hands out 1, 2, 3 and so on until
        /// CreateDataSet reseeds the key. A null key column leaves the table without a key.
        /// </summary>
        private static DataTable CreateTable(string name, string keyColumn, bool autoIncrement, params (string Name, Type Type)[] columns)
        {
            var table = new DataTable(name);
            foreach (var column in columns)
            {
                table.Columns.Add(column.Name, column.Type);
            }

            if (keyColumn != null)
            {
                var key = table.Columns[keyColumn];
                key.AutoIncrement = autoIncrement;
                key.AutoIncrementSeed = 1;
                table.PrimaryKey = new[] { key };
            }

            return table;
        }

        public static DataTable CreateEmptyDocumentsTable()
        {
            // GlobalDocID is the generated key that pages, subset mappings and key-value mappings
            // point to. A row made with NewRow leaves any column it does not set, such as
            // Attachment, as DBNull.
            return CreateTable(Constants.TableName_Document, Constants.Col_Document_GlobalDocID, true,
                (Constants.Col_Document_GlobalDocID, typeof(long)), (Constants.Col_Document_DocSetDocID, typeof(long)),
                (Constants.Col_Document_Filename, typeof(string)), (Constants.Col_Document_PageCount, typeof(int)),
                (Constants.Col_Document_ClassID, typeof(long)), (Constants.Col_Document_Confirmed, typeof(bool)),
                (Constants.Col_Document_ReadOnly, typeof(bool)), (Constants.Col_Document_ParentFolderID, typeof(long)),
                (Constants.Col_Document_SequenceNumber, typeof(long)), (Constants.Col_Document_Attachment, typeof(string)),
                (Constants.Col_Document_XmlRepr, typeof(string)), (Constants.Col_Document_Encrypted, typeof(bool)));
        }

        public static DataTable CreateEmptyPagesTable()
        {
            // Each page row belongs to its document through GlobalDocID. PageIndex orders the
            // pages within the document, and ImageFileIndex is the page's place in its image file
            // (-1 for a text page, as AddXDocPages writes it).
            return CreateTable(Constants.TableName_PageInfo, Constants.Col_PageInfo_PageInfoID, true,
                (Constants.Col_PageInfo_PageInfoID, typeof(long)), (Constants.Col_PageInfo_GlobalDocID, typeof(long)),
                (Constants.Col_PageInfo_ImageFilename, typeof(string)), (Constants.Col_PageInfo_PageIndex, typeof(int)),
                (Constants.Col_PageInfo_ImageFileIndex, typeof(int)), (Constants.Col_PageInfo_TextFilename, typeof(string)),
                (Constants.Col_PageInfo_BitonalImageFilename, typeof(string)), (Constants.Col_PageInfo_Rotation, typeof(long)),
                (Constants.Col_PageInfo_OrgPageInfoID, typeof(long)), (Constants.Col_PageInfo_Ignore, typeof(bool)),
                (Constants.Col_PageInfo_IsBitonalInitialized, typeof(bool)), (Constants.Col_PageInfo_XResolution, typeof(int)),
                (Constants.Col_PageInfo_YResolution, typeof(int)), (Constants.Col_PageInfo_ImageWidth, typeof(int)),
                (Constants.Col_PageInfo_ImageHeight, typeof(int)), (Constants.Col_PageInfo_BitsPerPixel, typeof(int)));
        }

        public static DataTable CreateEmptyKeyValuesTable()
        {
            return CreateTable(Constants.TableName_KeyValues, Constants.Col_KeyValues_Id, true,
                (Constants.Col_KeyValues_Id, typeof(long)), (Constants.Col_KeyValues_Name, typeof(string)));
        }

        public static DataTable CreateEmptykeyValuesMappingsTable()
        {
            return CreateTable(Constants.TableName_KeyValuesMappings, Constants.Col_KeyValuesMappings_Id, true,
                (Constants.Col_KeyValuesMappings_Id, typeof(long)), (Constants.Col_KeyValuesMappings_GlobalDocId, typeof(long)),
                (Constants.Col_KeyValuesMappings_KeyId, typeof(long)), (Constants.Col_KeyValuesMappings_Value, typeof(string)));
        }

        public static DataTable CreateClassesTable()
        {
            return CreateTable(Constants.TableName_Classes, Constants.Col_Classes_ClassID, true,
                (Constants.Col_Classes_ClassID, typeof(long)), (Constants.Col_Classes_Classname, typeof(string)));
        }

        public static DataTable CreateEmptyFolderTable()
        {
            return CreateTable(Constants.TableName_Folder, Constants.Col_Folder_FolderID, true,
                (Constants.Col_Folder_FolderID, typeof(long)), (Constants.Col_Folder_ParentFolderID, typeof(long)),
                (Constants.Col_Folder_SequenceNumber, typeof(long)), (Constants.Col_Folder_DisplayName, typeof(string)),
                (Constants.Col_Folder_XmlRepr, typeof(string)));
        }

        public static DataTable CreateEmptyGlobalTable()
        {
            // The globals table has no key, so CreateDataSet skips it when reseeding keys. It
            // holds the single row that CreateEmptyDataSet adds.
            return CreateTable(Constants.TableName_Globals, null, false,
                (Constants.Col_Globals_AllDocSubSetName, typeof(string)), (Constants.Col_Globals_DefaultDocSubSetIndex, typeof(long)),
                (Constants.Col_Globals_ReadOnly, typeof(bool)));
        }

        public static DataTable CreateEmptySubSetsTable()
        {
            return CreateTable(Constants.TableName_SubSets, Constants.Col_SubSets_ID, true,
                (Constants.Col_SubSets_ID, typeof(long)), (Constants.Col_SubSets_Name, typeof(string)),
                (Constants.Col_SubSets_Ignore, typeof(bool)));
        }

        public static DataTable CreateEmptySubSetMappingsAndSequenceTable()
        {
            // SequenceNumber orders documents within a subset; ParseFileListIntoDataSet gives a
            // document the same number here as in its document row.
            return CreateTable(Constants.TableName_SubSetMapping, Constants.Col_SubSetMapping_Id, true,
                (Constants.Col_SubSetMapping_Id, typeof(long)), (Constants.Col_SubSetMapping_GlobalDocId, typeof(long)),
                (Constants.Col_SubSetMapping_SubSetId, typeof(long)), (Constants.Col_SubSetMapping_SequenceNumber, typeof(long)));
        }

        /// <summary>
        /// Puts the tables into one DataSet with their relations: pages, subset mappings and
        /// key-value mappings belong to their document and go when it is deleted. The generated
        /// IDs of each table continue after the highest loaded one, and every row starts unchanged.
        /// </summary>
        public static DataSet CreateDataSet(DataTable documents, DataTable pages, DataTable keyValues, DataTable classes, DataTable folders,
            DataTable subSetMappings, DataTable subSets, DataTable globals, DataTable keyValuesMappings)
        {
            var dataSet = new DataSet("DocumentSet");
            // The tables are added before the relations, because a relation needs both of its
            // tables to be in this DataSet.
            dataSet.Tables.AddRange(new[] { documents, pages, keyValues, classes, folders, subSetMappings, subSets, globals, keyValuesMappings });

            foreach (DataTable table in dataSet.Tables)
            {
                // Only tables with an auto-increment key are reseeded, and only when they hold
                // rows, since Max over no rows throws. Example: documents loaded with IDs 3, 7 and
                // 12 give a seed of 13, so the next new document gets 13 instead of colliding with
                // 1.
                var key = table.PrimaryKey.FirstOrDefault();
                if (key != null && key.AutoIncrement && table.Rows.Count > 0)
                {
                    key.AutoIncrementSeed = table.AsEnumerable().Max(row => row.Field<long>(key)) + 1;
                }
            }

            // Each relation is made with constraints, and creating them checks the rows already
            // loaded: a page, subset-mapping or key-value-mapping row whose document or key is
            // missing makes this throw. The key relation cascades too, so deleting a key row drops
            // its mappings.
            AddRelation(dataSet, Constants.TableRelationPages, documents.Columns[Constants.Col_Document_GlobalDocID], pages.Columns[Constants.Col_PageInfo_GlobalDocID]);
            AddRelation(dataSet, Constants.TableRelationSubSetMapping, documents.Columns[Constants.Col_Document_GlobalDocID], subSetMappings.Columns[Constants.Col_SubSetMapping_GlobalDocId]);
            AddRelation(dataSet, Constants.TableRelationKeyValuesMappingDocument, documents.Columns[Constants.Col_Document_GlobalDocID], keyValuesMappings.Columns[Constants.Col_KeyValuesMappings_GlobalDocId]);
            AddRelation(dataSet, Constants.TableRelationKeyValuePairsMappingKeyId, keyValues.Columns[Constants.Col_KeyValues_Id], keyValuesMappings.Columns[Constants.Col_KeyValuesMappings_KeyId]);
            // After AcceptChanges every loaded row is Unchanged, which is the state that
            // Document.Modified compares against.
            dataSet.AcceptChanges();
            return dataSet;
        }

        private static void AddRelation(DataSet dataSet, string name, DataColumn parent, DataColumn child)
        {
            // Passing true creates a unique constraint on the parent column and a foreign-key
            // constraint on the child column. The foreign key's default rules cascade deletes and
            // key changes to the child rows.
            dataSet.Relations.Add(new DataRelation(name, parent, child, true));
        }

        /// <summary>
        /// An empty DataSet of a new document set: its root folder, its globals and its first subset.
        /// </summary>
        public static DataSet CreateEmptyDataSet(string initialDocSubSetName)
        {
            var dataSet = CreateDataSet(CreateEmptyDocumentsTable(), CreateEmptyPagesTable(), CreateEmptyKeyValuesTable(), CreateClassesTable(),
                CreateEmptyFolderTable(), CreateEmptySubSetMappingsAndSequenceTable(), CreateEmptySubSetsTable(), CreateEmptyGlobalTable(),
                CreateEmptykeyValuesMappingsTable());
            // The values follow the folder columns: ID, parent ID, sequence 0, an empty display
            // name and no XML. ParseFileListIntoDataSet maps the empty relative directory to this
            // folder.
            dataSet.Tables[Constants.TableName_Folder].Rows.Add(Constants.RootFolderID, Constants.RootFolderParentFolderID, 0L, string.Empty, DBNull.Value);
            // The globals row holds the all-documents subset's name, the default subset ID as the
            // default index, and read-only set to false.
            dataSet.Tables[Constants.TableName_Globals].Rows.Add(Constants.AllDocumentsDocSubSetName, Constants.DefaultSubSetID, false);
            // A null or empty name falls back to DefaultDocSubSetName. The ID written here is the
            // one that each imported document's subset mapping points to.
            dataSet.Tables[Constants.TableName_SubSets].Rows.Add(Constants.DefaultSubSetID, string.IsNullOrEmpty(initialDocSubSetName) ? Constants.DefaultDocSubSetName : initialDocSubSetName, false);
            return dataSet;
        }

        #endregion

        #region Lookups and additions

        /// <summary>
        /// A filter expression for DataTable.Select: "Column = value" (strings quoted and escaped).
        /// </summary>
        public static string BuildDataSetFilterString(string columnName, object value)
        {
            // Strings are quoted, with single quotes doubled: a Name of it's gives Name = 'it''s'.
            // Other values use the invariant culture, so 1.5 stays 1.5 even under a culture with a
            // decimal comma.
            var text = value is string ? "'" + EscapeDataSetValue((string)value) + "'" : Convert.ToString(value, CultureInfo.InvariantCulture);
            return columnName + " = " + text;
        }

        public static string EscapeDataSetValue(string value)
        {
            // DataTable filter expressions escape a quote inside a quoted string by doubling it. A
            // null value stays null.
            return value?.Replace("'", "''");
        }

        public static T GetDataRowValue<T>(DataRow row, string columnName)
        {
            // Reading the current version of a deleted row throws, so a deleted row's values come
            // from its original version. This lets Document report the ID and fields of a row
            // after it has been deleted.
            return row.RowState != DataRowState.Deleted ? row.Field<T>(columnName) : row.Field<T>(columnName, DataRowVersion.Original);
        }

        /// <summary>
        /// The ID of the class of that name; a class that is not there is added. An empty name has
        /// no class (-1).
        /// </summary>
        public static long GetClassIdOrCreateNew(string className, DataTable classesTable)
        {
            if (string.IsNullOrEmpty(className))
            {
                // -1 matches no class row, so Document.Classname turns it back into an empty name.
                return -1;
            }

            // The match is exact and case-sensitive, and deleted rows are passed over, so the name
            // of a deleted class gets a new row and a new ID.
            var found = classesTable.AsEnumerable().FirstOrDefault(row => row.RowState != DataRowState.Deleted && row.Field<string>(Constants.Col_Classes_Classname) == className);
            if (found != null)
            {
                return found.Field<long>(Constants.Col_Classes_ClassID);
            }

            // NewRow already assigns the auto-increment ID, so the ID can be read back after the
            // row is added.
            var classRow = classesTable.NewRow();
            classRow[Constants.Col_Classes_Classname] = className;
            classesTable.Rows.Add(classRow);
            return classRow.Field<long>(Constants.Col_Classes_ClassID);
        }

        public static bool KeyValuesTableContains(DataTable keyValuesTable, string key, out long keyId)
        {
            var found = keyValuesTable.AsEnumerable().FirstOrDefault(row => row.RowState != DataRowState.Deleted && row.Field<string>(Constants.Col_KeyValues_Name) == key);
            // keyId is -1 when no live row has that name.
            keyId = found?.Field<long>(Constants.Col_KeyValues_Id) ?? -1;
            return found != null;
        }

        public static long KeyValuesTableAdd(DataTable keyValuesTable, string key)
        {
            // The row is added without checking for the name, so callers check
            // KeyValuesTableContains first, as ParseFileListIntoDataSet does. Adding the same name
            // twice gives it two IDs.
            var row = keyValuesTable.NewRow();
            row[Constants.Col_KeyValues_Name] = key;
            keyValuesTable.Rows.Add(row);
            return row.Field<long>(Constants.Col_KeyValues_Id);
        }

        public static DataRow KeyValuesMappingsTableAdd(DataTable keyValuesMappingsTable, long globalDocId, long keyId, string value)
        {
            // The document ID and key ID must exist in their tables; otherwise the foreign keys
            // created in CreateDataSet make Rows.Add throw.
            var row = keyValuesMappingsTable.NewRow();
            row[Constants.Col_KeyValuesMappings_GlobalDocId] = globalDocId;
            row[Constants.Col_KeyValuesMappings_KeyId] = keyId;
            row[Constants.Col_KeyValuesMappings_Value] = value;
            keyValuesMappingsTable.Rows.Add(row);
            return row;
        }

        /// <summary>
        /// The key-value mappings of a document in table order, and each key name's index among them.
        /// </summary>
        public static void GetKeyValuesDictionaryFromDocumentRow(DataRow documentDataRow, out Dictionary<string, int> keyValuesPairsDict, out List<DataRow> keyValuesPairsList)
        {
            keyValuesPairsDict = new Dictionary<string, int>();
            keyValuesPairsList = new List<DataRow>();
            var keys = documentDataRow.Table.DataSet.Tables[Constants.TableName_KeyValues];
            // Child rows come through the document relation, in table order, and each mapping's
            // key name is found through the key table's primary key.
            foreach (var mapping in documentDataRow.GetChildRows(Constants.TableRelationKeyValuesMappingDocument))
            {
                var keyRow = keys.Rows.Find(mapping.Field<long>(Constants.Col_KeyValuesMappings_KeyId));
                // A key mapped twice keeps the index of its last mapping, while the list holds
                // both rows. Example: mappings for A, B, A give a list of three rows with A → 2
                // and B → 1.
                keyValuesPairsDict[keyRow.Field<string>(Constants.Col_KeyValues_Name)] = keyValuesPairsList.Count;
                keyValuesPairsList.Add(mapping);
            }
        }

        /// <summary>
        /// The sequence number of a folder; the root folder and unknown folders sort first (0).
        /// </summary>
        public static long GetFolderSequneceNumber(long folderId, DataTable foldersTable)
        {
            var row = foldersTable.Rows.Find(folderId);
            // Rows.Find searches by the folder key. A deleted row reads as 0, because its current
            // values cannot be read.
            return row == null || row.RowState == DataRowState.Deleted ? 0 : row.Field<long>(Constants.Col_Folder_SequenceNumber);
        }

        #endregion

        #region File names

        /// <summary>
        /// The file's path relative to the directory if it lies inside it, else its full path.
        /// </summary>
        public static string GenerateRelativePath(string baseDirectory, string filename)
        {
            if (string.IsNullOrEmpty(baseDirectory) || string.IsNullOrEmpty(filename))
            {
                // An empty base directory or file name returns the file name unchanged, null
                // included.
                return filename;
            }

            // Both paths are made full first, so relative inputs resolve against the process's
            // current directory before they are compared.
            return GenerateRelativePathOfExistingFile(Path.GetFullPath(baseDirectory), Path.GetFullPath(filename));
        }

        public static string GenerateRelativePathOfExistingFile(string baseDirectory, string filename)
        {
            // The trailing separator keeps a base of C:\data from matching C:\database\a.xdc.
            // Example: base C:\data and file C:\data\sub\a.xdc give sub\a.xdc. The comparison
            // ignores case, and the inputs must already be full paths.
            var directory = baseDirectory.TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar;
            return filename.StartsWith(directory, StringComparison.OrdinalIgnoreCase) ? filename.Substring(directory.Length) : filename;
        }

        public static bool FileIsInDirectory(string directory, string filename, bool includeSubDirectories)
        {
            // Both sides are full paths without a trailing separator. With includeSubDirectories,
            // a deeper folder counts only when it starts with the base plus a separator, so
            // C:\data2 is not inside C:\data.
            var fileDirectory = Path.GetDirectoryName(Path.GetFullPath(filename)).TrimEnd(Path.DirectorySeparatorChar);
            var baseDirectory = Path.GetFullPath(directory).TrimEnd(Path.DirectorySeparatorChar);
            return string.Equals(fileDirectory, baseDirectory, StringComparison.OrdinalIgnoreCase) ||
                   (includeSubDirectories && fileDirectory.StartsWith(baseDirectory + Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase));
        }

        #endregion

        #region Import

        /// <summary>
        /// The XDocuments to import from the directory (and its subdirectories when the settings
        /// say so), relative to it; null when there are none.
        /// </summary>
        protected IList<string> GetImportFiles(string baseDir, ImportDocSettings importSettings, bool skipStorageFiles)
        {
            // Null settings search only the top directory.
            var option = importSettings != null && importSettings.Recursive ? SearchOption.AllDirectories : SearchOption.TopDirectoryOnly;
            // Paths are made relative to baseDir and sorted ordinally ignoring case, which gives a
            // stable import order such as A.xdc, b.xdc, Sub\c.xdc.
            var files = Directory.GetFiles(baseDir, "*.xdc", option)
                .Select(file => GenerateRelativePath(baseDir, file))
                .OrderBy(file => file, StringComparer.OrdinalIgnoreCase)
                .ToList();
            // Callers get null, not an empty list, when no file matches.
            return files.Count == 0 ? null : files;
        }

        /// <summary>
        /// A new DataSet holding the XDocuments: each with its class, pages and file path, all in
        /// the initial subset; with createFolders, each subdirectory becomes a folder. Null when
        /// no file could be read.
        /// </summary>
        protected DataSet ParseFileListIntoDataSet(string baseDir, IList<string> files, bool createFolders, string initialDocSubSetName, bool setKeyValues)
        {
            var dataSet = CreateEmptyDataSet(initialDocSubSetName);
            var documents = dataSet.Tables[Constants.TableName_Document];
            var folders = dataSet.Tables[Constants.TableName_Folder];
            // The empty relative directory maps to the root folder, so files directly in baseDir
            // land there. The dictionary ignores case, so Sub and sub share one folder.
            var folderIds = new Dictionary<string, long>(StringComparer.OrdinalIgnoreCase) { { string.Empty, Constants.RootFolderID } };
            // Sequence numbers grow by SequenceStepSize for each imported document, in list order:
            // a step S gives S, 2S, 3S. Skipped files use no number.
            long sequence = 0;

            foreach (var file in files)
            {
                var xDoc = new CscXDocumentClass();
                try
                {
                    // A file that fails to load is skipped before any row is made for it, so it
                    // leaves nothing in the DataSet.
                    xDoc.Load(Path.Combine(baseDir, file));
                }
                catch (Exception)
                {
                    continue;
                }

                var row = documents.NewRow();
                row[Constants.Col_Document_Filename] = file;
                row[Constants.Col_Document_PageCount] = xDoc.CDoc.Pages.Count;
                row[Constants.Col_Document_ClassID] = GetClassIdOrCreateNew(xDoc.ExtractionClass, dataSet.Tables[Constants.TableName_Classes]);
                row[Constants.Col_Document_Confirmed] = false;
                row[Constants.Col_Document_ReadOnly] = false;
                // Without createFolders, every document goes into the root folder.
                row[Constants.Col_Document_ParentFolderID] = createFolders ? GetFolderId(folders, folderIds, Path.GetDirectoryName(file)) : Constants.RootFolderID;
                // The increment and the assignment happen in one step, and the subset mapping
                // below reuses the new value.
                row[Constants.Col_Document_SequenceNumber] = sequence += Constants.SequenceStepSize;
                row[Constants.Col_Document_Encrypted] = false;
                row[Constants.Col_Document_XmlRepr] = Document.GetXmlRepresentation(xDoc, baseDir);
                // The document row is added before its pages and mappings, because their foreign
                // keys need its GlobalDocID to be in the table.
                documents.Rows.Add(row);
                // All pages are added, starting from the first; AddXDocPages numbers them from 0.
                Document.AddXDocPages(xDoc, 0, xDoc.CDoc.Pages.Count, row, dataSet.Tables[Constants.TableName_PageInfo], baseDir);
                // The null ID lets the auto-increment key fill it in. The mapping puts the
                // document into the default subset at its sequence number.
                dataSet.Tables[Constants.TableName_SubSetMapping].Rows.Add(null, row[Constants.Col_Document_GlobalDocID], Constants.DefaultSubSetID, sequence);
                if (setKeyValues)
                {
                    // The first imported document adds the source key, and later documents find
                    // and reuse its ID. Each mapping's value is the file's relative path.
                    var keyId = KeyValuesTableContains(dataSet.Tables[Constants.TableName_KeyValues], Constants.DocSourceIDDictKey, out var id)
                        ? id : KeyValuesTableAdd(dataSet.Tables[Constants.TableName_KeyValues], Constants.DocSourceIDDictKey);
                    KeyValuesMappingsTableAdd(dataSet.Tables[Constants.TableName_KeyValuesMappings], row.Field<long>(Constants.Col_Document_GlobalDocID), keyId, file);
                }
            }

            // The result is null when every file failed to load or the list was empty.
            return documents.Rows.Count == 0 ? null : dataSet;
        }

        private static long GetFolderId(DataTable folders, IDictionary<string, long> folderIds, string relativeDirectory)
        {
            // A null directory is looked up as the empty one, which is the root folder.
            if (folderIds.TryGetValue(relativeDirectory ?? string.Empty, out var folderId))
            {
                return folderId;
            }

            // The parent is resolved first, so missing ancestors are created from the top down.
            // Example: for a\b when only the root row exists, a is created with ID 2 and then a\b
            // with ID 3.
            var parentId = GetFolderId(folders, folderIds, Path.GetDirectoryName(relativeDirectory) ?? string.Empty);
            // The ID is counted from the table's rows rather than taken from the auto-increment
            // key. The folder's sequence number is its ID times SequenceStepSize, and its display
            // name is the last part of the path.
            folderId = folders.Rows.Count + 1;
            folders.Rows.Add(folderId, parentId, folderId * Constants.SequenceStepSize, Path.GetFileName(relativeDirectory), DBNull.Value);
            folderIds[relativeDirectory] = folderId;
            return folderId;
        }

        #endregion
    }
}
