using Galtarix.Capture.Backend.Interfaces;

namespace Galtarix.Capture.Backend
{
    /// <summary>
    /// Holds information about the current user session.
    /// </summary>
    public sealed class CaptureSession : ICaptureSession
    {
        /// <inheritdoc />
        public string UserName { get; set; }

        /// <inheritdoc />
        public string UserId { get; set; }

        /// <inheritdoc />
        public string WindowsUserName { get; set; }

        /// <inheritdoc />
        public string StationId { get; set; }
    }
}
