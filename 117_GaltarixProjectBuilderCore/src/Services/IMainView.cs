namespace Galtarix.ProjectBuilder.Core.Services
{
    using Galtarix.Shared.WPF.Services;

    /// <summary>
    /// The designer's main window, whose data context is the ProjectBuilderViewModel.
    /// </summary>
    public interface IMainView : IService
    {
        object GetDataContext();
    }
}
