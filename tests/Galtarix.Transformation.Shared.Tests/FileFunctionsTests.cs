/*
 * Tests the FileFunctions helpers in a fresh folder under the temp path: copying folders and
 * files, read-only attributes, unique and derived file names, the probing path of a config file,
 * lock files taken with retry, and waiting for files to disappear. The constructor makes the
 * folder; Dispose clears read-only attributes before the recursive delete, because a read-only
 * file left behind by a test would make that delete fail.
 */
using System;
using System.IO;
using Galtarix.Transformation.Shared.IO;
using Xunit;

namespace Galtarix.Transformation.Shared.Tests
{
    public class FileFunctionsTests : IDisposable
    {
        private readonly string _dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));

        public FileFunctionsTests() => Directory.CreateDirectory(_dir);

        public void Dispose()
        {
            FileFunctions.RemoveReadOnlyAttributes(_dir, true);
            Directory.Delete(_dir, true);
        }

        private string PathOf(string name) => Path.Combine(_dir, name);

        [Fact]
        public void ProjectFolderIsCopiedAndCopiesAreWriteable()
        {
            FileFunctions.RecursiveCreatePath(PathOf(Path.Combine("src", "Learn", "Sub")));
            File.WriteAllText(PathOf(Path.Combine("src", "Learn", "Sub", "a.dat")), "a");
            File.WriteAllText(PathOf("dict.txt"), "words");
            File.SetAttributes(PathOf("dict.txt"), FileAttributes.ReadOnly);

            // The folder copy is expected to bring its nested subfolder along, and the copy of the
            // read-only file must come out writeable while the source keeps its attribute.
            FileFunctions.CopyDirectory(PathOf(Path.Combine("src", "Learn")), PathOf(Path.Combine("dst", "Learn")));
            FileFunctions.CopyFileAndMakeWriteable(PathOf("dict.txt"), PathOf("copy.txt"));

            Assert.Equal("a", File.ReadAllText(PathOf(Path.Combine("dst", "Learn", "Sub", "a.dat"))));
            Assert.Equal("words", File.ReadAllText(PathOf("copy.txt")));
            Assert.False(FileFunctions.IsReadOnly(PathOf("copy.txt"), false, false));
            Assert.True(FileFunctions.IsReadOnly(PathOf("dict.txt"), false, false));
        }

        [Fact]
        public void ReadOnlyAttributesAreRemovedFromFileOrWholeFolder()
        {
            Directory.CreateDirectory(PathOf("set"));
            File.WriteAllText(PathOf(Path.Combine("set", "doc.xdc")), "x");
            File.SetAttributes(PathOf(Path.Combine("set", "doc.xdc")), FileAttributes.ReadOnly);

            // The folder itself is not read-only, but with true as the second argument the check
            // is expected to report the read-only file inside it.
            Assert.False(FileFunctions.IsReadOnly(PathOf("set")));
            Assert.True(FileFunctions.IsReadOnly(PathOf("set"), true));
            FileFunctions.RemoveReadOnlyAttributes(PathOf("set"), true, false);
            Assert.False(FileFunctions.IsReadOnly(PathOf(Path.Combine("set", "doc.xdc"))));
        }

        [Fact]
        public void MissingFileThrowsOnlyWhenAskedTo()
        {
            // With both extra arguments false a missing file is passed over without error and
            // reported as not read-only; the one-argument call is expected to throw
            // FileNotFoundException.
            FileFunctions.RemoveReadOnlyAttributes(PathOf("missing.tif"), false, false);
            Assert.False(FileFunctions.IsReadOnly(PathOf("missing.tif"), false, false));
            Assert.Throws<FileNotFoundException>(() => FileFunctions.RemoveReadOnlyAttributes(PathOf("missing.tif")));
        }

        [Fact]
        public void UniqueFilenameCountsUpWhileTheNameIsTaken()
        {
            // A free name comes back unchanged; with a.xdc and a_0.xdc taken the counter moves on
            // to a_1.xdc.
            Assert.Equal(PathOf("a.xdc"), FileFunctions.CreateUniqueFilename(PathOf("a.xdc")));
            File.WriteAllText(PathOf("a.xdc"), "");
            File.WriteAllText(PathOf("a_0.xdc"), "");
            Assert.Equal(PathOf("a_1.xdc"), FileFunctions.CreateUniqueFilename(PathOf("a.xdc")));
        }

        [Fact]
        public void NamesAreDerivedAndChecked()
        {
            // The base name is kept and the extension replaced by .xdc; a slash or a name of only
            // blanks is not a legal folder name.
            Assert.Equal("scan_001.xdc", FileFunctions.GetXDocFilename("scan_001.err"));
            Assert.True(FileFunctions.IsLegalDirectoryName("Invoices 2024"));
            Assert.False(FileFunctions.IsLegalDirectoryName("In/voices"));
            Assert.False(FileFunctions.IsLegalDirectoryName(" "));
        }

        [Fact]
        public void PrivateFolderComesFromTheProbingPathOfTheConfigFile()
        {
            File.WriteAllText(PathOf("app.config"),
                "<configuration><runtime><assemblyBinding xmlns=\"urn:schemas-microsoft-com:asm.v1\">" +
                "<probing privatePath=\"Oem;Bin\"/></assemblyBinding></runtime></configuration>");
            File.WriteAllText(PathOf("plain.config"), "<configuration/>");

            // Only the first entry of the semicolon-separated privatePath is expected; a config
            // without a probing element or a missing config file gives an empty string.
            Assert.Equal("Oem", FileFunctions.GetPrivateFolder(PathOf("app.config")));
            Assert.Equal("", FileFunctions.GetPrivateFolder(PathOf("plain.config")));
            Assert.Equal("", FileFunctions.GetPrivateFolder(PathOf("missing.config")));
        }

        [Fact]
        public void LockFileIsTakenOnceAndFreeAgainAfterRelease()
        {
            var result = FileFunctions.eLockingResult.Ok;
            var first = FileFunctions.GetLockFileWithRetry(_dir, "PB.lck", 10, 30, null, ref result);
            Assert.NotNull(first);
            Assert.Equal(FileFunctions.eLockingResult.Ok, result);

            // While the first handle is held, another attempt ends with null and Timeout, and a
            // signal that is already set ends it with null and Abort instead.
            Assert.Null(FileFunctions.GetLockFileWithRetry(_dir, "PB.lck", 10, 2, null, ref result));
            Assert.Equal(FileFunctions.eLockingResult.Timeout, result);

            var signal = new FileFunctions.clsSignal();
            signal.SetSignal();
            Assert.Null(FileFunctions.GetLockFileWithRetry(_dir, "PB.lck", 10, 30, signal, ref result));
            Assert.Equal(FileFunctions.eLockingResult.Abort, result);

            // Releasing is expected to delete the lock file, after which a new attempt succeeds
            // even with 0 as its last number.
            FileFunctions.ReleaseLockFile(first);
            Assert.False(File.Exists(PathOf("PB.lck")));
            FileFunctions.ReleaseLockFile(FileFunctions.GetLockFileWithRetry(_dir, "PB.lck", 10, 0, null, ref result));
            Assert.Equal(FileFunctions.eLockingResult.Ok, result);
        }

        [Fact]
        public void WaitForNoFilesEndsWhenFilesAreGoneOrOnTimeoutOrSignal()
        {
            // With no matching file the wait succeeds at once even with 0; a file matching the
            // wildcard makes it fail, and a signal already set ends a long wait early with false.
            Assert.True(FileFunctions.WaitForNoFiles(_dir, "x-Reading.*.PID", 10, 0, null));
            File.WriteAllText(PathOf("x-Reading.42.PID"), "");
            Assert.False(FileFunctions.WaitForNoFiles(_dir, "x-Reading.*.PID", 10, 1, null));
            var signal = new TerminateWaitingSignal();
            signal.Set();
            Assert.False(FileFunctions.WaitForNoFiles(_dir, "x-Reading.*.PID", 10, 100, signal));
        }
    }
}
