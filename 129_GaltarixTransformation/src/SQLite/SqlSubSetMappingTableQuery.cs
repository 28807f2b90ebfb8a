using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Data.SQLite;

namespace Galtarix.Transformation.SQLite
{
    /// <summary>
    /// Writes changes to document-to-subset mapping rows into SQLite. Rows for the AllDocuments
    /// subset are never written by any of the three operations.
    /// </summary>
    internal class SqlSubSetMappingTableQuery : SqlTableQueryTemplate
    {
        #region private Constants

        /// <summary>
        /// Subset id that marks the AllDocuments subset in mapping rows.
        /// </summary>
        private const long ALL_DOCUMNETS_SUB_SET_ID = -1L;

        #endregion

        #region public Methods

        public SqlSubSetMappingTableQuery() : base()
        {
        }

        #endregion

        #region protected Methods

        /// <summary>
        /// AcceptChanges runs only for rows that were actually inserted. Rows for AllDocuments or
        /// for an existing mapping keep their Added state.
        /// </summary>
        protected override void InsertRows(SQLiteConnection connection, SQLiteTransaction tsc,
                                    IEnumerable<DataRow> rowsToAdd)
        {
            using (SQLiteCommand command =
                new SQLiteCommand(Queries.SQLInsertDocSetMapping, connection, tsc))
            {
                foreach (DataRow row in rowsToAdd)
                {
                    var docSetID = row.Field<long>(Constants.Col_SubSetMapping_SubSetId);
                    var docID = GetDataRowValue<long>(row, Constants.Col_SubSetMapping_GlobalDocId);

                    if (IsAllDocumentsSubSet(docSetID)) // AllDocuments as subset are not used by SQL dataAccess
                        continue;
                    // Runs inside the same transaction, so it also sees mappings inserted earlier
                    // in this loop. This keeps the same document and subset pair from being stored
                    // twice.
                    if (SubSetMappingExists(connection, tsc, docID, docSetID))
                        continue;

                    command.Parameters.AddWithValue("@DocID", docID);
                    command.Parameters.AddWithValue("@DocSetID", docSetID);

                    command.ExecuteNonQuery();
                    row.AcceptChanges();
                }
            }
        }
        /// <summary>
        /// Removes the stored mapping for each row, matched by document id and subset id.
        /// </summary>
        protected override void DeleteRows(SQLiteConnection connection, SQLiteTransaction tsc,
                                    IEnumerable<DataRow> rowsToRemove)
        {
            using (SQLiteCommand command =
                new SQLiteCommand(Queries.SQLDeleteDocSetMapping2, connection, tsc))
            {
                foreach (DataRow row in rowsToRemove)
                {
                    var docSetID = GetDataRowValue<long>(row, Constants.Col_SubSetMapping_SubSetId);
                    var docID = GetDataRowValue<long>(row, Constants.Col_SubSetMapping_GlobalDocId);

                    if (IsAllDocumentsSubSet(docSetID)) // AllDocuments as subset are not used by SQL dataAccess
                        continue;

                    command.Parameters.AddWithValue("@DocID", docID);
                    command.Parameters.AddWithValue("@DocSetID", docSetID);

                    command.ExecuteNonQuery();
                    row.AcceptChanges();
                }
            }
        }

        protected override void UpdateRows(SQLiteConnection connection, SQLiteTransaction tsc,
                                    IEnumerable<DataRow> rowsToUpdate)
        {
            using (SQLiteCommand updateCommand =
                new SQLiteCommand(Queries.SQLUpdateDocumentSubSetMapping, connection, tsc))
            {
                foreach (var row in rowsToUpdate)
                {
                    var docSetID = row.Field<long>(Constants.Col_SubSetMapping_SubSetId);
                    var docID = GetDataRowValue<long>(row, Constants.Col_SubSetMapping_GlobalDocId);

                    if (IsAllDocumentsSubSet(docSetID)) // AllDocuments as subset are not used by SQL dataAccess
                        continue;

                    // The original version holds the subset id from before the edit, which finds
                    // the stored mapping. The current version is the new subset.
                    var oldDocSetID = row.Field<long>(Constants.Col_SubSetMapping_SubSetId, DataRowVersion.Original);
                    updateCommand.Parameters.Clear();
                    updateCommand.Parameters.AddWithValue("@newDocumentSubSetID", docSetID);
                    updateCommand.Parameters.AddWithValue("@oldDocumentSubSetID", oldDocSetID);
                    updateCommand.Parameters.AddWithValue("@DocID", docID);
                    updateCommand.ExecuteNonQuery();
                    row.AcceptChanges();
                }
            }
        }

        #endregion
        #region private Methods

        private static bool IsAllDocumentsSubSet(long subSetId)
        {
            return subSetId == ALL_DOCUMNETS_SUB_SET_ID;
        }

        /// <summary>
        /// Checks whether a mapping between the specified document and subset exists.
        /// </summary>
        private bool SubSetMappingExists(SQLiteConnection connection, SQLiteTransaction tsc, long globalDocId, long subSetId)
        {
            using (SQLiteCommand selectCommand = new SQLiteCommand(Queries.SQLSelectDocumentMapping, connection, tsc))
            {
                selectCommand.Parameters.AddWithValue("@DocID", globalDocId);
                selectCommand.Parameters.AddWithValue("@DocSetID", subSetId);
                using (SQLiteDataAdapter docSubSetMappingTableAdapter = new SQLiteDataAdapter(selectCommand))
                {
                    DataTable docSubSetMappingTable = CreateEmptyDocSubSetMappingTable();
                    docSubSetMappingTableAdapter.Fill(docSubSetMappingTable);
                    return docSubSetMappingTable.Rows.Count > 0;
                }
            }
        }

        /// <summary>
        /// Schema that Fill loads the mapping query result into. ID is an auto-increment primary
        /// key starting at 1.
        /// </summary>
        private DataTable CreateEmptyDocSubSetMappingTable()
        {
            var docSubSetMappingTable = new DataTable("Mapping table");

            docSubSetMappingTable.Columns.Add("ID", typeof(long)); // line itentifier
            docSubSetMappingTable.Columns.Add("DocID", typeof(long));
            docSubSetMappingTable.Columns.Add("DocSetID", typeof(long));

            docSubSetMappingTable.Columns["ID"].Unique = true;
            docSubSetMappingTable.Columns["ID"].AutoIncrement = true;
            docSubSetMappingTable.Columns["ID"].AutoIncrementSeed = 1;

            docSubSetMappingTable.PrimaryKey = new[] { docSubSetMappingTable.Columns["ID"] };

            return docSubSetMappingTable;
        }

        #endregion
    }
}
