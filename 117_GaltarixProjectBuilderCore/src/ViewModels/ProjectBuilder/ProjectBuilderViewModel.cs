namespace Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder
{
    using Galtarix.ProjectBuilder.Core.ViewModels.Base;
    using Galtarix.ProjectBuilder.Core.ViewModels.Viewer;
    using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;

    /// <summary>
    /// The designer's main view model: the data context of its main window, holding the view
    /// models of its panes.
    /// </summary>
    public class ProjectBuilderViewModel : ViewModelBase, IProjectBuilderViewModel
    {
        public string FriendlyName => "Project builder";

        public IRepositoryConnector ProjectRepositoryConnector { get; set; }

        public ViewerViewModel ViewerViewModel { get; set; }
    }
}
