/*
 * Tests the SQLite back end of DocumentSet when saving fails or repeats: a commit blocked by
 * another connection's open read transaction, a document insert that collides with a row another
 * session saved, re-saving documents changed after being added, and how the compound inserter
 * writes a null text file name and a byte array. Sets come from the TrainingSet and XDoc helpers.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SQLite;
using System.IO;
using System.Linq;
using System.Reflection;
using Galtarix.Cascade.Project;
using Xunit;

namespace Galtarix.Transformation.Tests
{
    public partial class DocumentSetTests
    {
        [Theory]
        [InlineData(false)]
        [InlineData(true)]
        public void SqLiteBackend_SaveWhoseCommitFails_KeepsTheChangesAndTheFiles(bool documentRowsOnly)
        {
            var set = TrainingSet("busy", "Invoice", "a");
            var document = (Document)set.GetDocumentSubSet("Training").RootFolder.Documents[0];
            string file = document.FileName;
            set.AllDocumentsSubSet.Remove(document);
            // The theory covers both ways of saving: the back end with only the removed document's
            // row, or the whole set.
            Action save = () => { if (documentRowsOnly) set.Backend.Save(new[] { document.DocDataRow }); else set.Save(); };
            // The file is retried for a second only, then the commit gives up on the reader's lock.
            var highAvailability = new CscHighAvailabilityClass();
            highAvailability.Initialize(true, 1, 100);
            try
            {
                using (var reader = new SQLiteConnection("Data Source=" + set.StorageFilename))
                {
                    reader.Open();
                    // The test relies on this open transaction, after a completed read, to make
                    // the save's commit fail.
                    using (reader.BeginTransaction(IsolationLevel.ReadCommitted))
                    using (var count = new SQLiteCommand("SELECT COUNT(*) FROM T_Doc;", reader))
                    {
                        count.ExecuteScalar();
                        Assert.Throws<SQLiteException>(save);
                    }
                }
            }
            finally
            {
                // Turned off again even when the assertion fails.
                highAvailability.Initialize(false, 0, 0);
            }

            // The failed save must not have deleted the removed document's file; once the reader
            // is gone the same save is expected to succeed, leave the set empty and only then
            // delete the file.
            Assert.True(File.Exists(file));
            save();
            Assert.Equal(0, RuntimeDocumentSet.GetDocumentCount(set.BaseDir, eDocumentSetType.SQLite, null));
            Assert.False(File.Exists(file));
        }

        [Fact]
        public void SqLiteBackend_DocumentRowWhoseInsertFails_StaysUnsaved()
        {
            var first = TrainingSet("shared", "Invoice", "a");
            var second = new DocumentSet();
            // The second session loads the set before the first one adds b, so it works from an
            // older state.
            second.Load(first.BaseDir, eDocumentSetType.SQLite);
            first.Add(XDoc("b"), "Invoice", false);
            first.Save();
            // The second session's new document gets the id that the first session's has taken.
            var document = (Document)second.Add(XDoc("c"), "Invoice", false);

            Assert.Throws<SQLiteException>(() => second.Backend.Save(new[] { document.DocDataRow }));
            // The failed insert leaves the document marked Modified, so it still counts as
            // unsaved.
            Assert.True(document.Modified);
        }

        [Fact]
        public void SqLiteBackend_AddedDocumentsChangedAfterTheirSave_AreSavedAgain()
        {
            var set = TrainingSet("reclassified", "Invoice", "a");
            var other = TrainingSet("other", "Invoice", "b");
            // Adds the document of the other set next to a, so the set holds two documents.
            set.Add(other.GetDocumentSubSet("Training").RootFolder.Documents[0], "Invoice", false, 0);
            set.Save();

            foreach (var document in set.AllDocumentsSubSet.RootFolder.Documents)
            {
                document.Classname = "Letter";
                document.Pages[0].Ignore = true;
            }
            // This second save must write the class and page change of both documents, including
            // the one added from the other set before the first save.
            set.Save();
            set.Dispose();

            var loaded = new DocumentSet();
            loaded.Load(set.BaseDir, eDocumentSetType.SQLite);
            var documents = loaded.AllDocumentsSubSet.RootFolder.Documents;
            Assert.Equal(new[] { "Letter", "Letter" }, documents.Select(d => d.Classname));
            Assert.Equal(new[] { true, true }, documents.Select(d => d.Pages[0].Ignore));
        }

        [Fact]
        public void SqlCompoundInsert_PageWithoutATextFile_IsStoredWithANullTextFilename()
        {
            var set = TrainingSet("nulls", "Invoice");
            var other = TrainingSet("other", "Invoice", "b");
            set.Add(other.GetDocumentSubSet("Training").RootFolder.Documents[0], "Invoice", false, 0);
            set.Save();

            using (var connection = new SQLiteConnection("Data Source=" + set.StorageFilename))
            {
                connection.Open();
                // quote() gives the text NULL only for an SQL null, so an empty string in the
                // column would fail this check.
                Assert.Equal("NULL", new SQLiteCommand("SELECT quote(TextFilename) FROM T_PageInfo;", connection).ExecuteScalar());
            }
        }

        [Fact]
        public void SqlCompoundInsert_ByteArrayColumn_IsWrittenAsABlob()
        {
            using (var connection = new SQLiteConnection("Data Source=:memory:"))
            {
                connection.Open();
                new SQLiteCommand("CREATE TABLE T_Data (Value BLOB, Name TEXT);", connection).ExecuteNonQuery();
                var rows = new DataTable();
                rows.Columns.Add("Value", typeof(byte[]));
                rows.Columns.Add("Name", typeof(string));
                rows.Rows.Add(new byte[] { 0x00, 0x1B, 0xFF }, "a");
                // The inserter is internal to the backend, which gives it only the set's own columns.
                var type = typeof(DocumentSet).Assembly.GetType("Galtarix.Transformation.SQLite.SqlCompoundInsert");
                // The binding flags include non-public ones so that an internal constructor is
                // found as well.
                var insert = Activator.CreateInstance(type, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null,
                    new object[] { "T_Data", connection, null, new[] { "Value", "Name" }, new[] { "Value", "Name" } }, null);

                type.GetMethod("MultiInsert").Invoke(insert, new object[] { new List<DataRow> { rows.Rows[0] } });

                var stored = new SQLiteCommand("SELECT quote(Value) || ' ' || Name FROM T_Data;", connection).ExecuteScalar();
                // quote() prints a blob as X'...' in hex, so this text shows the bytes were stored
                // as a BLOB and not as text.
                Assert.Equal("X'001BFF' a", stored);
            }
        }
    }
}
