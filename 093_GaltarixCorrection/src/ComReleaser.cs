using System;
using System.Runtime.InteropServices;

namespace Galtarix.Correction
{
    /// <summary>
    /// Releases an engine object at the end of a using block: a COM object is released, an engine object that
    /// reaches the caller as a managed object (the engine's stand-in) needs no release.
    /// </summary>
    public sealed class ComReleaser : IDisposable
    {
        private readonly object _object;

        public ComReleaser(object comObject)
        {
            _object = comObject;
        }

        public void Dispose()
        {
            if (_object != null && Marshal.IsComObject(_object))
                Marshal.ReleaseComObject(_object);
        }
    }
}
