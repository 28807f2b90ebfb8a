/*
 * Coordinates access to a directory between processes by creating lock files inside it with
 * delete-on-close, so an open FileStream is the lock and closing it removes the file. Write and
 * read locks use separate file names, and a read lock also waits until no files matching the PID
 * pattern remain. When the first attempt finds the file busy, DirectoryLockedEvent fires and the
 * attempt is retried every SleepInterval milliseconds, up to RetryCount times, stopping early if
 * the terminate signal reports true. Failure leaves the field null rather than throwing, so
 * callers check HasWriteLock or HasReadLock afterwards.
 */
using System;
using System.IO;
using System.Linq;
using System.Threading;

using Galtarix.Transformation.Shared.IO;

namespace Galtarix.Transformation.Shared
{
	public class Locker : IDisposable
	{
		public delegate void DirectoryLockedEventHandler(object sender, DirectoryLockedEventArgs e);

        internal enum LockingResult
        {
			Ok = 0,
            Busy = 1,
            Fail = 2,
            Timeout = 3,
            Abort = 4
        }

		/// <summary>
		/// Names of machine-level environment variables read by the constructor to override
		/// RetryCount and SleepInterval.
		/// </summary>
		public static string EnviromentVariableRetryCount = "KTM_RetryCount";
		public static string EnviromentVariableSleepInterval = "KTM_SleepInterval";

		private readonly TerminateWaitingSignal _terminateWaitingSignal;
		private FileStream _writeLock;
        private FileStream _readLock;
        private bool _disposed;

		#region Events

		/// <summary>
		/// DirectoryLocked event.
		/// </summary>
		public event DirectoryLockedEventHandler DirectoryLockedEvent;

		/// <summary>
		/// OnDirectoryLocked event helper.
		/// </summary>
		private void OnDirectoryLocked(string sPath)
		{
			if (DirectoryLockedEvent != null)
			{
				DirectoryLockedEvent(this, new DirectoryLockedEventArgs(sPath));
			}
		}

		#endregion


		private string LockFilenameRead {get;set;}
		private string LockFilenameWrite { get; set; }
        private string LockFilenamePID { get; set; }
		/// <summary>
		/// With the defaults, 300 retries of 1000 ms allow roughly five minutes of waiting.
		/// </summary>
		public int RetryCount = 300;
		public int SleepInterval = 1000;

		public Locker(string lockPrefix, TerminateWaitingSignal terminateWaitingSignal)
        {
			LockFilenameRead = lockPrefix + "-Read" + FileExtensions.FileExtension.Lock.Default;
			LockFilenameWrite = lockPrefix + "-Write" + FileExtensions.FileExtension.Lock.Default;
            LockFilenamePID = lockPrefix + "-Reading.*.PID";
			_terminateWaitingSignal = terminateWaitingSignal;

			// Values that don't parse leave the defaults in place, and negatives are clamped to 0,
			// so "-5" means no retries beyond the second attempt.
			string retryStr = Environment.GetEnvironmentVariable(EnviromentVariableRetryCount, EnvironmentVariableTarget.Machine);
			int retryRes;
			if (int.TryParse(retryStr, out retryRes))
				RetryCount = Math.Max(retryRes, 0);

			string sleepStr = Environment.GetEnvironmentVariable(EnviromentVariableSleepInterval, EnvironmentVariableTarget.Machine);
			int sleepRes;
			if (int.TryParse(sleepStr, out sleepRes))
				SleepInterval = Math.Max(sleepRes, 0);
		}

		public Locker(string lockPrefix) : this(lockPrefix, new TerminateWaitingSignal())
        {
			
        }

		~Locker()
		{
			Dispose(false);
		}


		public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

		/// <summary>
		/// Closes any held lock streams so their files are deleted; the finalizer takes the same
		/// path.
		/// </summary>
		protected virtual void Dispose(bool disposing)
        {
            if (_disposed)
                return;

			if (HasWriteLock())
				ReleaseWriteLock();

			if (HasReadLock())
				ReleaseReadLock();

            _disposed = true;
        }

		public void GetWriteLock(string path)
		{
			// Throwing avoids replacing the open stream, which would otherwise keep its lock file
			// held.
			if (HasWriteLock())
				throw new Exception("Already has write lock");

            LockingResult lockingRes = LockingResult.Ok;
			FileStream fs = GetLockFile(path, LockFilenameWrite, ref lockingRes);

			if (lockingRes == LockingResult.Busy)
			{
				OnDirectoryLocked(path);
				// Returns null on Fail, Timeout or Abort; that null is stored, so the caller sees
				// no write lock.
				fs = GetLockFileWithRetry(path, LockFilenameWrite, SleepInterval, RetryCount, _terminateWaitingSignal, ref lockingRes);
			}

			_writeLock = fs;
		}

		public bool HasWriteLock()
		{
			return _writeLock != null;
		}

		public bool HasReadLock()
		{
			return _readLock != null;
		}

		public void GetReadLock(string path)
        {
			LockingResult lockingRes = LockingResult.Ok;
			FileStream fs = GetLockFile(path, LockFilenameRead, ref lockingRes);

			if (lockingRes == LockingResult.Busy)
			{
				OnDirectoryLocked(path);
				fs = GetLockFileWithRetry(path, LockFilenameRead, SleepInterval, RetryCount, _terminateWaitingSignal, ref lockingRes);
			}

			if (fs == null)
				return;

			// Even after taking the read lock file, waits for every matching PID file to
			// disappear; if that wait fails, closing the stream deletes the lock file and no read
			// lock is kept.
			if (Directory.GetFiles(path, LockFilenamePID).Any())
			{
				OnDirectoryLocked(path);
				if (!FileFunctions.WaitForNoFiles(path, LockFilenamePID, SleepInterval, RetryCount, _terminateWaitingSignal))
				{
					fs.Close();
					return;
				}
			}

			_readLock = fs;
        }

		public void ReleaseWriteLock()
		{
			if (_writeLock == null)
				return;

			// Closing deletes the lock file because it was opened with DeleteOnClose.
			_writeLock.Close();
			_writeLock = null;
		}

		public void ReleaseReadLock()
        {
            if (_readLock == null)
                return;

            _readLock.Close();
            _readLock = null;
        }

		internal static FileStream GetLockFileWithRetry(string path, string filename, int sleepInterval, int retries, TerminateWaitingSignal signal, ref LockingResult lockingResult)
		{
			// With retries = 2 and the file busy each time, it tries three times and sleeps twice
			// before returning Timeout; the signal is checked only after each sleep.
			while (true)
			{
				FileStream res = GetLockFile(path, filename, ref lockingResult);

				if (lockingResult != LockingResult.Busy)
					return res;

				if (retries == 0)
				{
					lockingResult = LockingResult.Timeout;
					return null;
				}

				retries--;
				Thread.Sleep(sleepInterval);

				if (signal != null && signal.Check())
				{
					lockingResult = LockingResult.Abort;
					return null;
				}
			}
		}

		/// <summary>
		/// File.Create opens without sharing, so another holder makes it throw;
		/// UnauthorizedAccessException maps to Fail and any other exception to Busy.
		/// </summary>
		internal static FileStream GetLockFile(string path, string filename, ref LockingResult lockingResult)
		{
			try
			{
				string combinedPath = Path.Combine(path, filename);
				FileStream lockFile = File.Create(combinedPath, 512, FileOptions.DeleteOnClose);

				if (!lockFile.CanWrite)
					return null;

				lockingResult = LockingResult.Ok;
				return lockFile;
			}
			catch (UnauthorizedAccessException)
			{
				lockingResult = LockingResult.Fail;
				return null;
			}
			catch (Exception)
			{
				lockingResult = LockingResult.Busy;
				return null;
			}
		}
	}
}
