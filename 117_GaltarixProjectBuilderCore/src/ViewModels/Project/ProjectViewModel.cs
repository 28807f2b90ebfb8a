namespace Galtarix.ProjectBuilder.Core.ViewModels.Project
{
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.IO;
    using System.Windows.Input;
    using Galtarix.Cascade.Project;
    using Galtarix.ProjectBuilder.Core.ProjectTree;
    using Galtarix.ProjectBuilder.Core.ViewModels.Base;
    using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging;
    using Galtarix.Shared.WPF.Interactivity;
    using Galtarix.TransConf.Repository.Interface;

    /// <summary>
    /// The open project: its engine project and the tree of its classes and locators that the
    /// project pane shows. It is also the state that the designer's view models share.
    /// </summary>
    public class ProjectViewModel : ViewModelBase, IProjectViewModel, ISharedViewModel
    {
        public ProjectViewModel()
        {
            SwitchConfigurationSetCommand = new RelayCommand(o => CscProject.SetActiveConfigurationSet(SelectedConfigurationSet));
            // A saved or deleted benchmark marks the project modified, as SetProjectModified does.
            Messenger.Register<ProjectModifiedMessage>(this, message => Project.Modified = true);
        }

        public string FriendlyName => "Project";

        public CscProject CscProject { get; set; }

        public ObservableCollection<ProjectItem> ProjectItems { get; } = new ObservableCollection<ProjectItem>();

        public ObservableCollection<ProjectItem> DetailsItems { get; } = new ObservableCollection<ProjectItem>();

        public ObservableCollection<string> ConfigurationSets { get; } = new ObservableCollection<string>();

        public string SelectedConfigurationSet
        {
            get { return GetValue(() => SelectedConfigurationSet); }
            set { SetValue(() => SelectedConfigurationSet, value); }
        }

        public ICommand SwitchConfigurationSetCommand { get; }

        /// <summary>The project's active configuration set, the one that the engine names.</summary>
        public void LoadConfigurationSets()
        {
            ConfigurationSets.Clear();
            if (CscProject?.ActiveConfigurationSet is string active && active.Length > 0)
            {
                ConfigurationSets.Add(active);
            }

            SelectedConfigurationSet = CscProject?.ActiveConfigurationSet as string;
        }

        public Galtarix.ProjectBuilder.Core.ProjectTree.Project Project
        {
            get { return GetValue(() => Project); }
            set { SetValue(() => Project, value); }
        }

        public Galtarix.ProjectBuilder.Core.ProjectTree.Project CurrentProject => Project;

        public bool IsKtmProjectBuilder { get; set; }

        public List<KeyValuePair<string, string>> ChangedClasses { get; set; } = new List<KeyValuePair<string, string>>();

        public bool IsProjectTreeSearchBoxFocused { get; set; }

        /// <summary>
        /// Loads the project file with its localizations (as the Windows Forms designer loads it),
        /// read-only where the file is, and builds its tree: the project class with its locators
        /// and sub-classes.
        /// </summary>
        public void Open(string fileName)
        {
            var cscProject = new CscProjectClass();
            cscProject.Load(fileName);
            cscProject.LoadAllLocalizations();

            var readOnly = (File.GetAttributes(fileName) & FileAttributes.ReadOnly) == FileAttributes.ReadOnly;
            var project = new Galtarix.ProjectBuilder.Core.ProjectTree.Project(cscProject, Path.GetFileNameWithoutExtension(fileName), ProjectType.StandardKtmProject, readOnly);
            project.SubNodes.Add(CreateClassNode(cscProject.RootClass, true));

            CscProject = cscProject;
            Project = project;
        }

        private static Class CreateClassNode(CscClass cscClass, bool isProjectClass)
        {
            var classNode = isProjectClass ? new ProjectClass(cscClass) : (Class)new DocumentClass(cscClass);

            var locators = new Locators("Locators");
            for (var i = 0; i < cscClass.Locators.Count; i++)
            {
                locators.SubNodes.Add(new Locator(cscClass.Locators.ItemByIndex(i)));
            }

            classNode.SubNodes.Add(locators);

            var classes = new Classes("Classes");
            for (var i = 1; i <= cscClass.SubClasses.Count; i++)
            {
                classes.SubNodes.Add(CreateClassNode(cscClass.SubClasses.ItemByIndex(i), false));
            }

            classNode.SubNodes.Add(classes);
            return classNode;
        }
    }
}
