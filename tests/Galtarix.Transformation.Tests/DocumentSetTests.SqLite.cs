using System;
using System.Data;
using System.Data.SQLite;
using System.IO;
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
            Action save = () => { if (documentRowsOnly) set.Backend.Save(new[] { document.DocDataRow }); else set.Save(); };
            // The file is retried for a second only, then the commit gives up on the reader's lock.
            var highAvailability = new CscHighAvailabilityClass();
            highAvailability.Initialize(true, 1, 100);
            try
            {
                using (var reader = new SQLiteConnection("Data Source=" + set.StorageFilename))
                {
                    reader.Open();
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
                highAvailability.Initialize(false, 0, 0);
            }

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
            second.Load(first.BaseDir, eDocumentSetType.SQLite);
            first.Add(XDoc("b"), "Invoice", false);
            first.Save();
            // The second session's new document gets the id that the first session's has taken.
            var document = (Document)second.Add(XDoc("c"), "Invoice", false);

            Assert.Throws<SQLiteException>(() => second.Backend.Save(new[] { document.DocDataRow }));
            Assert.True(document.Modified);
        }
    }
}
