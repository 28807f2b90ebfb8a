/*
 * Tests Locker, which guards a folder for a named component: a second write lock by the same owner
 * throws, another Locker's attempt on a held folder fails and raises DirectoryLockedEvent with the
 * path, and a read lock waits for files named like Classifier-Reading.42.PID. RetryCount 1 and
 * SleepInterval 10 keep the failing attempts short.
 */
using System;
using System.IO;
using Xunit;

namespace Galtarix.Transformation.Shared.Tests
{
    public class LockerTests : IDisposable
    {
        private readonly string _dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));

        public LockerTests() => Directory.CreateDirectory(_dir);

        public void Dispose() => Directory.Delete(_dir, true);

        [Fact]
        public void WriteLockIsTakenAndReleasedAndABusyFolderIsReported()
        {
            var owner = new Locker("Classifier");
            var other = new Locker("Classifier") { RetryCount = 1, SleepInterval = 10 };
            string lockedPath = null;
            other.DirectoryLockedEvent += (sender, e) => lockedPath = e.Path;

            owner.GetWriteLock(_dir);
            Assert.True(owner.HasWriteLock());
            Assert.Throws<Exception>(() => owner.GetWriteLock(_dir));

            other.GetWriteLock(_dir);
            Assert.False(other.HasWriteLock());
            Assert.Equal(_dir, lockedPath);

            // Disposing the owner is expected to free the write lock; releasing must leave no
            // files in the folder.
            owner.Dispose();
            other.GetWriteLock(_dir);
            Assert.True(other.HasWriteLock());
            other.ReleaseWriteLock();
            Assert.Empty(Directory.GetFiles(_dir));
        }

        [Fact]
        public void ReadLockWaitsForReadingProcessesAndGivesUpOnTimeout()
        {
            File.WriteAllText(Path.Combine(_dir, "Classifier-Reading.42.PID"), "");
            var reader = new Locker("Classifier") { RetryCount = 1, SleepInterval = 10 };

            reader.GetReadLock(_dir);
            Assert.False(reader.HasReadLock());

            // Once the marker of the reading process is gone the read lock is granted.
            File.Delete(Path.Combine(_dir, "Classifier-Reading.42.PID"));
            reader.GetReadLock(_dir);
            Assert.True(reader.HasReadLock());
            reader.Dispose();
        }
    }
}
