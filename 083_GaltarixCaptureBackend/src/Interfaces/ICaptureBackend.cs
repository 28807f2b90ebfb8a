using System;

namespace Galtarix.Capture.Backend.Interfaces
{
    /// <summary>
    /// Access to the capture environment, its configuration, the current session and the capture registry values.
    /// </summary>
    public interface ICaptureBackend : IDisposable
    {
        ICaptureInfo CaptureInfo { get; }
        ICaptureConfiguration Configuration { get; }
        ICaptureSession Session { get; }
        ICaptureRegistry Registry { get; }
    }
}
