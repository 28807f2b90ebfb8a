namespace Galtarix.ProjectBuilder.Core.Interfaces
{
    using Galtarix.Shared.WPF.Services;

    /// <summary>
    /// Keeps the connection to the project repository open.
    /// </summary>
    public interface IKeepAlive
    {
        void Ping();
    }
}
