namespace Galtarix.ProjectBuilder.Core.Services
{
    using Galtarix.Shared.WPF.Services;

    /// <summary>
    /// The extraction benchmark pane: cleared when the project or its benchmark set changes.
    /// </summary>
    public interface IExtractionBenchmarkView : IService
    {
        void Clear();
    }
}
