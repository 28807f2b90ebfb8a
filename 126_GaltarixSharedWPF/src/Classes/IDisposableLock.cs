using System;

namespace Galtarix.Shared.WPF.Classes
{
    /// <summary>
    /// A lock on the thumbnail loader; disposing it unlocks the loader.
    /// </summary>
    public interface IDisposableLock : IDisposable
    {
        string FilenameInUse { get; set; }

        bool IsDisposed { get; set; }
    }
}
