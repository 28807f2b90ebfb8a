/*
 * Stops a second installer from running at the same time by waiting briefly on a machine-wide
 * named mutex. If the wait fails, a blocking message is added to the caller's list. Ownership is
 * recorded so that disposal releases the mutex only if this instance holds it.
 */
using Galtarix.Bootstrapper.Ux.Blockers;

using System;
using System.Threading;

namespace Galtarix.Bootstrapper.Ux
{
    public class UniqueInstallerInstance : IDisposable
    {
        private readonly Mutex _singleton;
        private bool _thisIsTheUniqueInstance;

        public UniqueInstallerInstance(string mutexName)
        {
            if ( string.IsNullOrEmpty( mutexName ) )
            {
                UxBundle.BootstrapperModel.Logger.Log( Microsoft.Tools.WindowsInstallerXml.Bootstrapper.LogLevel.Error, "The mutex name must be configured in the bundle." );
                throw new ArgumentException( "The mutex name is empty.", "mutexName" );
            }

            // The "Global\\" prefix shares the mutex across sessions. Passing false leaves it
            // unowned at creation, so ownership comes only from the wait.
            this._singleton = new Mutex( false, "Global\\" + mutexName );
            this._thisIsTheUniqueInstance = false;
        }

        public void TryToGetMutex(InstallBlocks installBlocks)
        {
            this.CreateMutex();
            if (!this._thisIsTheUniqueInstance)
            {
                installBlocks.Add(new InstallBlock("Another instance of the installer is running. Please close the installer and try again."));
            }
        }

        private void CreateMutex()
        {
            try
            {
                // Waits up to three seconds and returns false if another holder keeps it.
                this._thisIsTheUniqueInstance = this._singleton.WaitOne(TimeSpan.FromSeconds(3), false);
            }
            catch (AbandonedMutexException)
            {
                // An abandoned mutex still passes ownership to the waiting thread, so this counts
                // as acquired.
                this._thisIsTheUniqueInstance = true;
            }
            catch (Exception)
            {
                this._thisIsTheUniqueInstance = false;
            }
        }

        public void Dispose()
        {
            // Releasing a mutex that this thread does not own throws, so release is guarded by
            // ownership.
            if (null != this._singleton && this._thisIsTheUniqueInstance)
            {
                this._singleton.ReleaseMutex();
            }
            if (null != this._singleton)
            {
                this._singleton.Close();
            }
        }
    }
}
