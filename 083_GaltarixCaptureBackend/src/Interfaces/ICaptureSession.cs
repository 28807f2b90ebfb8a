namespace Galtarix.Capture.Backend.Interfaces
{
    /// <summary>
    /// The user and station of the current capture session.
    /// </summary>
    public interface ICaptureSession
    {
        string UserName { get; set; }
        string UserId { get; set; }
        string WindowsUserName { get; set; }
        string StationId { get; set; }
    }
}
