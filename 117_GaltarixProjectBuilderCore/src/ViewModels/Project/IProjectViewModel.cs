/*
 * Declares the project view model service: the loaded CscProject and its tree Project, observable
 * project and details items, and the configuration sets with the selected one and a command to
 * switch between them.
 */
using Galtarix.Cascade.Project;
using Galtarix.ProjectBuilder.Core.ProjectTree;
using Galtarix.Shared.WPF.Services;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows.Input;

namespace Galtarix.ProjectBuilder.Core.ViewModels.Project
{
    public interface IProjectViewModel : IService
    {
        CscProject CscProject { get; set; }
        ObservableCollection<ProjectItem> ProjectItems { get; }
        ObservableCollection<ProjectItem> DetailsItems { get; }
        ObservableCollection<string> ConfigurationSets { get; }

        string SelectedConfigurationSet { get; set; }

        /// <summary>
        /// Get the SwitchConfigurationSetCommand command.
        /// </summary>
        ICommand SwitchConfigurationSetCommand { get; }

        void LoadConfigurationSets();

        Galtarix.ProjectBuilder.Core.ProjectTree.Project Project { get; set; }
        /// <summary>
        /// ChangedClasses is a list of string pairs, so it keeps order and allows repeated keys;
        /// its setter lets the whole list be replaced.
        /// </summary>
        List<KeyValuePair<string, string>> ChangedClasses { get; set; }
        bool IsProjectTreeSearchBoxFocused { get; set; }
    }
}
