/*
 * Saves page rows to the T_PageInfo table as the row-specific part of the Save template in
 * SqlTableQueryTemplate, which buckets rows by state and calls DeleteRows, InsertRows and
 * UpdateRows in that order. Added rows go to SqlCompoundInsert, which writes them in batches of
 * compound INSERT statements with the values inlined as literals. Deleted and modified rows each
 * run one parameterized command per row inside the caller's transaction. Every handled row is
 * marked Unchanged with AcceptChanges only after its own statement has run.
 */
using System.Collections.Generic;
using System.Data;
using System.Data.SQLite;
using System.Linq;

namespace Galtarix.Transformation.SQLite
{
    internal class SqlPageTableQuery : SqlTableQueryTemplate
    {
        protected override void InsertRows(
            SQLiteConnection connection,
            SQLiteTransaction tsc,
            IEnumerable<DataRow> rowsToAdd)
        {
            // These SQL column names pair by position with rowColumnNames below: the value of the
            // i-th DataRow column lands in the i-th table column. For example,
            // Col_PageInfo_GlobalDocID, second in its list, fills DocID. Both lists hold 15
            // entries, so adding or reordering a name in one without the other shifts values into
            // the wrong columns.
            var sqlColumnNames = new[]
            {
                    "ID",
                    "DocID",
                    "PageIndex",
                    "ImageFilename",
                    "BitonalImageFilename",
                    "ImageFileIndex",
                    "TextFilename",
                    "Rotation",
                    "Ignore",
                    "IsBitonalInitialized",
                    "XResolution",
                    "YResolution",
                    "ImageWidth",
                    "ImageHeight",
                    "BitsPerPixel"
                };
            var rowColumnNames = new string[]
                    {
                    Constants.Col_PageInfo_PageInfoID,
                    Constants.Col_PageInfo_GlobalDocID,
                    Constants.Col_PageInfo_PageIndex,
                    Constants.Col_PageInfo_ImageFilename,
                    Constants.Col_PageInfo_BitonalImageFilename,
                    Constants.Col_PageInfo_ImageFileIndex,
                    Constants.Col_PageInfo_TextFilename,
                    Constants.Col_PageInfo_Rotation,
                    Constants.Col_PageInfo_Ignore,
                    Constants.Col_PageInfo_IsBitonalInitialized,
                    Constants.Col_PageInfo_XResolution,
                    Constants.Col_PageInfo_YResolution,
                    Constants.Col_PageInfo_ImageWidth,
                    Constants.Col_PageInfo_ImageHeight,
                    Constants.Col_PageInfo_BitsPerPixel,
                };

            var insert = new SqlCompoundInsert(
                "T_PageInfo",
                connection,
                tsc,
                sqlColumnNames,
                rowColumnNames);

            // MultiInsert takes an IList and calls Last() on it, so an empty list would throw;
            // Save only calls InsertRows when at least one row was added.
            insert.MultiInsert(rowsToAdd.ToList());
        }

        protected override void DeleteRows(
            SQLiteConnection connection,
            SQLiteTransaction tsc,
            IEnumerable<DataRow> rowsToRemove)
        {
            using (var cmd = new SQLiteCommand(Galtarix.Transformation.SQLite.Queries.SQLDeletePage, connection, tsc))
            {
                foreach (var row in rowsToRemove)
                {
                    // A deleted DataRow has no current version, so the key must be read from the
                    // Original version or the indexer throws.
                    cmd.Parameters.AddWithValue("@PageID", row[Constants.Col_PageInfo_PageInfoID, DataRowVersion.Original]);
                    cmd.ExecuteNonQuery();
                    // AcceptChanges on a deleted row removes it from its DataTable, so it is not
                    // deleted again by a later Save.
                    row.AcceptChanges();
                }
            }
        }

        protected override void UpdateRows(
            SQLiteConnection connection,
            SQLiteTransaction tsc,
            IEnumerable<DataRow> rowsToUpdate)
        {
            using (var cmd = new SQLiteCommand(Galtarix.Transformation.SQLite.Queries.SQLUpdatePageInfo, connection, tsc))
            {
                foreach (var row in rowsToUpdate)
                {
                    // The same command is reused for every row, so its parameters are cleared
                    // first; otherwise each AddWithValue would add a second parameter with the
                    // same name next to the previous row's value.
                    cmd.Parameters.Clear();
                    cmd.Parameters.AddWithValue(
                        "@DocID",
                        row[Constants.Col_PageInfo_GlobalDocID]);
                    cmd.Parameters.AddWithValue(
                        "@PageIndex",
                        row[Constants.Col_PageInfo_PageIndex]);
                    cmd.Parameters.AddWithValue(
                        "@ImageFilename",
                        row[Constants.Col_PageInfo_ImageFilename]);
                    cmd.Parameters.AddWithValue(
                        "@BitonalImageFilename",
                        row[Constants.Col_PageInfo_BitonalImageFilename]);
                    cmd.Parameters.AddWithValue(
                        "@ImageFileIndex",
                        row[Constants.Col_PageInfo_ImageFileIndex]);
                    cmd.Parameters.AddWithValue(
                        "@TextFilename",
                        row[Constants.Col_PageInfo_TextFilename]);
                    cmd.Parameters.AddWithValue(
                        "@PageID",
                        row[Constants.Col_PageInfo_PageInfoID]);
                    cmd.Parameters.AddWithValue(
                        "@Rotation",
                        row[Constants.Col_PageInfo_Rotation]);
                    cmd.Parameters.AddWithValue(
                        "@Ignore",
                        row[Constants.Col_PageInfo_Ignore]);
                    cmd.Parameters.AddWithValue(
                        "@IsBitonalInitialized",
                        row[Constants.Col_PageInfo_IsBitonalInitialized]);
                    cmd.Parameters.AddWithValue(
                        "@XResolution",
                        row[Constants.Col_PageInfo_XResolution]);
                    cmd.Parameters.AddWithValue(
                        "@YResolution",
                        row[Constants.Col_PageInfo_YResolution]);
                    cmd.Parameters.AddWithValue(
                        "@ImageWidth",
                        row[Constants.Col_PageInfo_ImageWidth]);
                    cmd.Parameters.AddWithValue(
                        "@ImageHeight",
                        row[Constants.Col_PageInfo_ImageHeight]);
                    cmd.Parameters.AddWithValue(
                        "@BitsPerPixel",
                        row[Constants.Col_PageInfo_BitsPerPixel]);

                    cmd.ExecuteNonQuery();
                    // The row is marked Unchanged only after its update has run; if
                    // ExecuteNonQuery throws, this row and the rows after it keep the Modified
                    // state.
                    row.AcceptChanges();
                }
            }
        }
    }
}
