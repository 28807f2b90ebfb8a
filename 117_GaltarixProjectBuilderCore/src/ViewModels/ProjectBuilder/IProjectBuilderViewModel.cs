namespace Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder
{
    using Galtarix.Shared.WPF.Services;
    using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;

    /// <summary>
    /// The designer's main view model.
    /// </summary>
    public interface IProjectBuilderViewModel : IService
    {
        /// <summary>The connector to the project repository the designer is logged in to.</summary>
        IRepositoryConnector ProjectRepositoryConnector { get; }
    }
}
