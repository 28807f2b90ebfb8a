/*
 * Gathers the view models of the designer's panes under one root. The script, project and
 * extraction benchmark view models are created with it and cannot be replaced, while the viewer,
 * the repository connector and the document set management can be set afterwards. IsScriptVisible
 * and LocatorViewer are stored through the inherited GetValue and SetValue, so bound views are
 * notified of their changes.
 */
namespace Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder
{
    using Galtarix.ProjectBuilder.Core.ViewModels.Base;
    using Galtarix.ProjectBuilder.Core.ViewModels.Documents;
    using Galtarix.ProjectBuilder.Core.ViewModels.Project;
    using Galtarix.ProjectBuilder.Core.ViewModels.Script;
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

        public ViewerViewModel ViewerViewModel { get; set; } = new ViewerViewModel();

        /// <summary>
        /// Stays null until it is set from outside, unlike the pane view models that are created
        /// here.
        /// </summary>
        public IDocSetManagementViewModel DocSetManagementViewModel { get; set; }

        public ScriptViewModel ScriptViewModel { get; } = new ScriptViewModel();

        /// <summary>The open project (the project pane's data).</summary>
        public ProjectViewModel ProjectViewModel { get; } = new ProjectViewModel();

        public ExtractionBenchmarkViewModel ExtractionBenchmarkViewModel { get; } = new ExtractionBenchmarkViewModel();

        public bool IsScriptVisible
        {
            get { return GetValue(() => IsScriptVisible); }
            set { SetValue(() => IsScriptVisible, value); }
        }

        public object LocatorViewer
        {
            get { return GetValue(() => LocatorViewer); }
            set { SetValue(() => LocatorViewer, value); }
        }
    }
}
