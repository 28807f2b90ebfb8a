/*
 * Acquires and releases read and write locks on a set of classifier files, using one Locker per
 * file and per lock kind. The file list comes from a supplied function that is called at each
 * request. Acquired lockers stay in a list until neither of their locks is held.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Galtarix.Transformation.Shared;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning
{
    public class ClassifierLocker
    {
        public enum LockType { Read, Write }

        private readonly IList<Locker> _lockers;
        private readonly TerminateWaitingSignal _terminateWaitingSignal;
        /// <summary>
        /// Called again at every RequestLock, not cached, so a change in the returned files takes
        /// effect at the next request.
        /// </summary>
        internal Func<IEnumerable<string>> ClassifierFilenamesFunc;

        public ClassifierLocker(TerminateWaitingSignal terminateWaitingSignal, Func<IEnumerable<string>> classifierFilenamesFunc)
        {
            _lockers = new List<Locker>();
            _terminateWaitingSignal = terminateWaitingSignal;
            ClassifierFilenamesFunc = classifierFilenamesFunc;
        }

        /// <summary>
        /// Takes read locks on all files first, then write locks. Each pass creates its own Locker,
        /// so one file ends up with two entries in _lockers.
        /// </summary>
        public void RequestLock()
        {
            RequestLock(LockType.Read);
            RequestLock(LockType.Write);
        }

        public void RequestLock(LockType type)
        {
            switch (type)
            {
                case LockType.Read:
                    RequestLock(l => l.HasReadLock(), (l, p) => l.GetReadLock(p));
                    break;
                case LockType.Write:
                    RequestLock(l => l.HasWriteLock(), (l, p) => l.GetWriteLock(p));
                    break;
            }
        }

        private void RequestLock(Func<Locker, bool> hasLockFunc, Action<Locker, string> requestAction)
        {
            var classifierFilenames = ClassifierFilenamesFunc();
            foreach (var filename in classifierFilenames)
            {
                // The Locker gets the file name without extension, for example Invoice for
                // Invoice.cls, and the request action gets the file's directory.
                var locker = new Locker(Path.GetFileNameWithoutExtension(filename), _terminateWaitingSignal);

                var path = Path.GetDirectoryName(filename);
                requestAction(locker, path);
                if (!hasLockFunc(locker))
                {
                    // A failed lock throws at once; lockers acquired earlier in this call remain
                    // in _lockers, so ReleaseLock can still free them.
                    throw new TimeoutException(string.Format(OnlineLearningManager_lng.CouldNotLockFile, filename));
                }
                _lockers.Add(locker);
            }
        }

        public void ReleaseLock()
        {
            ReleaseLock(LockType.Read);
            ReleaseLock(LockType.Write);
        }

        public void ReleaseLock(LockType type)
        {
            switch (type)
            {
                case LockType.Read:
                    ReleaseLock(l => l.HasReadLock(), l => l.ReleaseReadLock());
                    break;
                case LockType.Write:
                    ReleaseLock(l => l.HasWriteLock(), l => l.ReleaseWriteLock());
                    break;
            }
        }

        private void ReleaseLock(Func<Locker, bool> hasLockFunc, Action<Locker> releaseAction)
        {
            // ToList copies the matches, so removing from _lockers inside the loop does not
            // disturb the enumeration.
            var lockers = _lockers.Where(hasLockFunc).ToList();
            foreach (var locker in lockers)
            {
                releaseAction(locker);
                // A locker is dropped only once it holds neither lock.
                if (!locker.HasReadLock() && !locker.HasWriteLock())
                {
                    _lockers.Remove(locker);
                }
            }
        }
    }
}
