namespace Galtarix.Capture.Backend.Interfaces
{
    /// <summary>
    /// The values of the capture installation's registry key.
    /// </summary>
    public interface ICaptureRegistry
    {
        string CurrentVersion { get; }
        string AppTitle { get; }
        string ExePath { get; }
    }
}
