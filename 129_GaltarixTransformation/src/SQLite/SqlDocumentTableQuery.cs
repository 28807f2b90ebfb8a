/*
 * Writes the document rows of a DataSet into the T_Doc SQLite table by overriding the insert,
 * delete and update steps of SqlTableQueryTemplate, all inside the caller's connection and
 * transaction. While deleting, it also walks each removed document's page rows in the same
 * DataSet. From them it collects the document file and the page text, image and bitonal image
 * files as FileDeletionCandidate entries. DeleteRows rebuilds the candidate list on each call, so
 * GetFileDeletionCandidates reflects only the most recent delete pass and has to be read after it.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SQLite;
using System.Globalization;
using System.Linq;
using System.Text;

namespace Galtarix.Transformation.SQLite
{
    /// <summary>
    /// Pairs a filename with the kind of file it is. Two candidates are equal only when both the
    /// filename and the source match, and List.Contains relies on this when it skips duplicates.
    /// </summary>
    public class FileDeletionCandidate : IEquatable<FileDeletionCandidate>
    {
        public FileDeletionCandidate(string filename, FileSource fileSource)
        {
            Filename = filename;
            FileSource = fileSource;
        }

        public string Filename;
        public FileSource FileSource;

        public bool Equals(FileDeletionCandidate other)
        {
            if (Filename != other.Filename)
            {
                return false;
            }
            return FileSource == other.FileSource;
        }
    }

    internal class SqlDocumentTableQuery : SqlTableQueryTemplate
    {
        #region private Members 

        /// <summary>
        /// Replaced by a new list at the start of every DeleteRows call, so it only holds files
        /// gathered from the latest set of deleted rows.
        /// </summary>
        private List<FileDeletionCandidate> _fileDeletionCandidates;
        public List<FileDeletionCandidate> GetFileDeletionCandidates()
        {
            return _fileDeletionCandidates;
        }

        #endregion

        #region public Methods

        public SqlDocumentTableQuery()
            : base()
        {
            _fileDeletionCandidates = new List<FileDeletionCandidate>();
        }

        #endregion

        #region protected Methods

        protected override void InsertRows(SQLiteConnection connection, SQLiteTransaction tsc,
                                    IEnumerable<DataRow> rowsToAdd)
        {
            // The two arrays are parallel: the table column at position i is filled from the
            // DataRow column at the same position, so reordering one array without the other
            // stores values in the wrong columns.
            var columnNamesInTable = new string[] { "ID", "Filename", "ClassID", "PageCount", "Confirmed", "ReadOnly", "ParentFolderID", "SequenceNumber", "XmlRepr", "Encrypted" };
            var columnNamesInDataRow = new string[] { Constants.Col_Document_GlobalDocID,Constants.Col_Document_Filename,Constants.Col_Document_ClassID,Constants.Col_Document_PageCount,Constants.Col_Document_Confirmed,Constants.Col_Document_ReadOnly,Constants.Col_Document_ParentFolderID,Constants.Col_Document_SequenceNumber,Constants.Col_Document_XmlRepr,Constants.Col_Document_Encrypted };
            var compoundInserter = new SqlCompoundInsert("T_Doc", connection, tsc, columnNamesInTable, columnNamesInDataRow);
            compoundInserter.MultiInsert(rowsToAdd.ToList());            
        }

        protected override void DeleteRows(SQLiteConnection connection, SQLiteTransaction tsc,
                                    IEnumerable<DataRow> rowsToRemove)
        {
            _fileDeletionCandidates = new List<FileDeletionCandidate>();
            // Splits the rows into batches of at most 800 by integer-dividing each row's position
            // by 800. For example, 2000 rows give batches of 800, 800 and 400, so no single
            // statement gets more than 800 parameters.
            var compoundRowsToDeleteList = rowsToRemove.Select((x, i) => new { Index = i, Value = x }).GroupBy(x => x.Index / 800).Select(x => x.Select(v => v.Value).ToList()).ToList();

            foreach (var rowsToDelete in compoundRowsToDeleteList)
            {
                using (SQLiteCommand deleteCommand = new SQLiteCommand(connection))
                {
                    StringBuilder stringBuild = new StringBuilder(Queries.SQLDeleteDoc);
                    foreach (var row in rowsToDelete)
                    {
                        // A deleted row only exposes its Original version, because ADO.NET throws
                        // when the current value of a deleted row is read.
                        var id = row.Field<long>(Constants.Col_Document_GlobalDocID, DataRowVersion.Original);
                        var parameter = id.ToString(CultureInfo.InvariantCulture);
                        // The parameter name and its value are both the invariant-culture text of
                        // the ID, so ID 42 becomes the placeholder @42 bound to the text 42.
                        deleteCommand.Parameters.AddWithValue("@" + parameter, parameter);
                        stringBuild.Append("@" + parameter + ", ");
                        // Collects the document's files and its pages' files for the caller while
                        // the row is still reachable through its DataSet.
                        GetAllFilesOfDeletedPageRow(_fileDeletionCandidates, row);
                    }
                    // Removes the comma after the last placeholder, so "@5, @7, " becomes "@5, @7
                    // " before the closing ");" is appended.
                    stringBuild.Remove(stringBuild.Length - 2, 1);
                    stringBuild.Append(");");
                    deleteCommand.CommandText = stringBuild.ToString();
                    // Binding the transaction keeps each batch delete inside the same transaction
                    // as the insert and update steps.
                    deleteCommand.Transaction = tsc;
                    deleteCommand.ExecuteNonQuery();
                }
            }
        }

        protected override void UpdateRows(SQLiteConnection connection, SQLiteTransaction tsc,
                                    IEnumerable<DataRow> rowsToUpdate)
        {
            using (SQLiteCommand updateCommand =
                new SQLiteCommand(Queries.SQLUpdateDocument, connection, tsc))
            {
                foreach (var row in rowsToUpdate)
                {
                    // One command is reused for every row, so its parameters are cleared first and
                    // the previous row's values are not carried over.
                    updateCommand.Parameters.Clear();
                    updateCommand.Parameters.AddWithValue("@Filename", row[Constants.Col_Document_Filename]);
                    updateCommand.Parameters.AddWithValue("@ClassID", row[Constants.Col_Document_ClassID]);
                    updateCommand.Parameters.AddWithValue("@PageCount", row[Constants.Col_Document_PageCount]);
                    updateCommand.Parameters.AddWithValue("@DocID", row[Constants.Col_Document_GlobalDocID]);
                    updateCommand.Parameters.AddWithValue("@ReadOnly", row[Constants.Col_Document_ReadOnly]);
                    updateCommand.Parameters.AddWithValue("@Confirmed", row[Constants.Col_Document_Confirmed]);
                    updateCommand.Parameters.AddWithValue("@ParentFolderID", row[Constants.Col_Document_ParentFolderID]);
                    updateCommand.Parameters.AddWithValue("@SequenceNumber", row[Constants.Col_Document_SequenceNumber]);
                    updateCommand.Parameters.AddWithValue("@XmlRepr", row[Constants.Col_Document_XmlRepr]);
                    updateCommand.Parameters.AddWithValue("@Encrypted", row[Constants.Col_Document_Encrypted]);
                    updateCommand.ExecuteNonQuery();
                    // Marks the row Unchanged once its update has been written, so later passes
                    // over modified rows no longer pick it up.
                    row.AcceptChanges();
                }
                
            }
        }
        /// <summary>
        /// Adds the document's own file without a duplicate check, then appends its pages' files;
        /// only the page files are checked against the list.
        /// </summary>
        private void GetAllFilesOfDeletedPageRow(List<FileDeletionCandidate> filesToDelete, DataRow row)
        {
            filesToDelete.Add(new FileDeletionCandidate(SqLiteBackend.GetDataRowValue<string>(row, Constants.Col_Document_Filename), FileSource.XDocument));
            GetRelativeFilenamesFromDeletedPageRow(row, filesToDelete);

        }
        private void GetRelativeFilenamesFromDeletedPageRow(DataRow row, List<FileDeletionCandidate> fileDeletionCandidates)
        {
            // Includes pages in the Deleted state, so pages removed together with their document
            // still contribute their files.
            IEnumerable<DataRow> pagesRows = GetPagesRowsFromDocumentRow(row);
            foreach (DataRow pageRow in pagesRows)
            {
                var textFilename = SqLiteBackend.GetDataRowValue<string>(pageRow, Constants.Col_PageInfo_TextFilename);
                var imageFilename = SqLiteBackend.GetDataRowValue<string>(pageRow, Constants.Col_PageInfo_ImageFilename);
                var bitonalFilename = SqLiteBackend.GetDataRowValue<string>(pageRow, Constants.Col_PageInfo_BitonalImageFilename);
                if (!string.IsNullOrEmpty(textFilename))
                {
                    var fileDeletionCandidate = new FileDeletionCandidate(textFilename, FileSource.TxtSourceFile);
                    // Contains uses FileDeletionCandidate.Equals, so a file shared by several
                    // pages under the same source is listed once, while the same name under a
                    // different source is added again.
                    if (!fileDeletionCandidates.Contains(fileDeletionCandidate))
                        fileDeletionCandidates.Add(fileDeletionCandidate);
                }
                if (!string.IsNullOrEmpty(imageFilename))
                {
                    var fileDeletionCandidate = new FileDeletionCandidate(imageFilename, FileSource.ImageSourcefile);
                    if (!fileDeletionCandidates.Contains(fileDeletionCandidate))
                        fileDeletionCandidates.Add(fileDeletionCandidate);
                }
                if (!string.IsNullOrEmpty(bitonalFilename))
                {
                    var fileDeletionCandidate = new FileDeletionCandidate(bitonalFilename, FileSource.BitonalImageFile);
                    if (!fileDeletionCandidates.Contains(fileDeletionCandidate))
                        fileDeletionCandidates.Add(fileDeletionCandidate);
                }
            }
        }

        /// <summary>
        /// Retrieves the page rows that belong to the specified document.
        /// </summary>
        /// <param name="documentDataRow">The document row.</param>
        /// <returns>All page rows that belong to given document.</returns>
        private static IEnumerable<DataRow> GetPagesRowsFromDocumentRow(DataRow documentDataRow)
        {
            var globalDocid = GetDataRowValue<long>(documentDataRow, Constants.Col_Document_GlobalDocID);
            // Finds the page table through the document row's DataSet, so the document and page
            // tables must belong to the same DataSet.
            var pagesTable = documentDataRow.Table.DataSet.Tables[Constants.TableName_PageInfo];
            var query = Constants.Col_PageInfo_GlobalDocID + "= '" + globalDocid + "'";
            // The combined row-state flags cover unchanged, added, deleted and modified rows, so
            // page rows in any of these states are found.
            var pageRows =
                pagesTable.Select(query, null,
                    DataViewRowState.Unchanged | DataViewRowState.Added | DataViewRowState.Deleted |
                    DataViewRowState.ModifiedCurrent | DataViewRowState.ModifiedOriginal);
            
            return pageRows;
        }

        #endregion
    }

}
