namespace Galtarix.ProjectBuilder.Core.ViewModels
{
    using Galtarix.Shared.WPF.Services;

    /// <summary>
    /// State that the designer's view models share.
    /// </summary>
    public interface ISharedViewModel : IService
    {
        /// <summary>The open project's tree root (its engine project is CurrentProject.CscProject).</summary>
        Core.ProjectTree.Project CurrentProject { get; }

        /// <summary>True in the Ktm variant of the designer, which sends no project modified message for a saved or deleted benchmark.</summary>
        bool IsKtmProjectBuilder { get; }
    }
}
