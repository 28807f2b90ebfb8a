namespace Galtarix.TransConf.Repository.Interface.ServiceInterfaces
{
    /// <summary>
    /// Lock is expected to fail with LockFailed, LockedByDifferentUser or LockedInTotalAgility, and
    /// Unlock with UnlockFailed.
    /// </summary>
    public interface IProjectLockerService
    {
        bool IsLocked(ProjectIdentity projectIdentity);

        /// <summary>
        /// Lock the project identified by project Identity
        /// </summary>
        void Lock(ProjectIdentity identity);

        /// <summary>
        /// Unlock the project identified by project Identity
        /// </summary>
        void Unlock(ProjectIdentity identity);

        /// <summary>
        /// Unconditionally clear the lock for the given project
        /// </summary>
        /// <param name="identity">The Project</param>
        void ForceUnlock(ProjectIdentity identity);
    }
}
