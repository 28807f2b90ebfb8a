namespace Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder
{
    using Galtarix.ProjectBuilder.Core.ViewModels.Documents;
    using Galtarix.ProjectBuilder.Core.ViewModels.Script;
    using Galtarix.ProjectBuilder.Core.ViewModels.Viewer;
    using Galtarix.Shared.WPF.Services;
    using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;

    /// <summary>
    /// The designer's main view model.
    /// </summary>
    public interface IProjectBuilderViewModel : IService
    {
        /// <summary>The connector to the project repository the designer is logged in to.</summary>
        IRepositoryConnector ProjectRepositoryConnector { get; }

        ViewerViewModel ViewerViewModel { get; }

        IDocSetManagementViewModel DocSetManagementViewModel { get; }

        ScriptViewModel ScriptViewModel { get; }

        /// <summary>True while the script pane is shown.</summary>
        bool IsScriptVisible { get; set; }

        /// <summary>The viewer of the locator dialog that shows in the viewer pane; null while the document viewer shows there.</summary>
        object LocatorViewer { get; set; }
    }
}
