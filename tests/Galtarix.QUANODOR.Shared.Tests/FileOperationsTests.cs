/*
 * Tests the zip helpers and the deferred folder deletion on a temporary tree built for each test:
 * a db folder with a Vendors subfolder holding data.csv, plus a settings.xml. Tests zip and unzip
 * the folder, and expect unzipping into a folder that holds files, or with the wrong password, to
 * throw and leave existing files intact. One test writes a password-protected stream with
 * SharpZipLib's ZipOutputStream and unpacks it. The last checks that the folder deleter waits for
 * the listed threads, then empties the folder but keeps it.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Threading;
using Galtarix.QUANODOR.Shared.FileOperations;
using ICSharpCode.SharpZipLib.Zip;
using Xunit;

namespace Galtarix.QUANODOR.Shared.Tests
{
    public class FileOperationsTests : IDisposable
    {
        private readonly string _dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));

        public FileOperationsTests()
        {
            Directory.CreateDirectory(Path.Combine(_dir, "db", "Vendors"));
            File.WriteAllText(Path.Combine(_dir, "db", "Vendors", "data.csv"), "Name;City");
            File.WriteAllText(Path.Combine(_dir, "db", "settings.xml"), "<Database />");
        }

        public void Dispose() => Directory.Delete(_dir, true);

        /// <summary>
        /// The parts are joined first and then placed under the test's own folder.
        /// </summary>
        private string PathOf(params string[] parts) => Path.Combine(_dir, Path.Combine(parts));

        [Fact]
        public void FolderZippedAndUnzipped()
        {
            Zip.ZipDirectory(PathOf("db"), PathOf("db.zip"), CompressionLevel.Fastest);
            Zip.UnzipDirectory(PathOf("db.zip"), PathOf("out"));

            Assert.Equal("Name;City", File.ReadAllText(PathOf("out", "Vendors", "data.csv")));
            // unzipped again into the folder that now holds its files and the user's own: it fails, the folder stays
            File.WriteAllText(PathOf("out", "notes.txt"), "mine");
            // The second unzip into "out" must throw and leave the user's notes.txt untouched.
            Assert.ThrowsAny<IOException>(() => Zip.UnzipDirectory(PathOf("db.zip"), PathOf("out")));
            Assert.Equal("mine", File.ReadAllText(PathOf("out", "notes.txt")));
            // A missing archive is expected to raise ArgumentNullException, not a file-not-found
            // error.
            Assert.Throws<ArgumentNullException>(() => Zip.UnzipDirectory(PathOf("missing.zip"), PathOf("out2")));
        }

        // The export of databases: a password-protected zip stream, unpacked on the importing node.
        [Fact]
        public void DatabasesExportedAsProtectedZipAndImportedWithThePassword()
        {
            // A folder entry goes in under FolderPathInZip, and the in-memory entry under the name
            // in SourceFilePath.
            var items = new List<ZipItem>
            {
                new ZipItem { SourceFolderPath = PathOf("db", "Vendors"), FolderPathInZip = "Vendors" },
                new ZipItem { SourceStream = new MemoryStream(new byte[] { 42 }), SourceFilePath = "content.xml" }
            };
            using (FileStream file = File.Create(PathOf("export.zip")))
            using (var zipStream = new ZipOutputStream(file) { Password = "secret" })
            {
                // Leaving the using block closes the zip stream and the file, so the archive is
                // complete before it is read below.
                Zip.AddZipItemsToZipStream(items, zipStream);
            }

            // With the wrong password into a new folder, the throw must also leave no folder
            // behind.
            Assert.ThrowsAny<Exception>(() => Zip.UnzipDirectory(PathOf("export.zip"), PathOf("wrong"), "guess"));
            Assert.False(Directory.Exists(PathOf("wrong")));
            Directory.CreateDirectory(PathOf("import"));
            File.WriteAllText(PathOf("import", "notes.txt"), "mine");
            // A wrong password into a folder that already exists must keep the files it held.
            Assert.ThrowsAny<Exception>(() => Zip.UnzipDirectory(PathOf("export.zip"), PathOf("import"), "guess"));
            Assert.Equal("mine", File.ReadAllText(PathOf("import", "notes.txt")));

            Zip.UnzipDirectory(PathOf("export.zip"), PathOf("import"), "secret");
            Assert.Equal("Name;City", File.ReadAllText(PathOf("import", "Vendors", "data.csv")));
            Assert.Equal(new byte[] { 42 }, File.ReadAllBytes(PathOf("import", "content.xml")));
        }

        [Fact]
        public void FolderContentDeletedOnceTheThreadsUsingItHaveEnded()
        {
            var user = new Thread(() => Thread.Sleep(200));
            user.Start();

            // Func returns only after the listed thread has ended, so the asserts below need no
            // waiting of their own.
            ThreadDeleteFolderAfterSynch.Func(new ThreadParameterDeleteFolder(PathOf("db"), new List<Thread> { user }, null, true));

            Assert.False(user.IsAlive);
            // The folder itself is kept; only its files and subfolders are removed.
            Assert.True(Directory.Exists(PathOf("db")));
            Assert.Empty(Directory.GetFileSystemEntries(PathOf("db")));
        }
    }
}
