namespace Galtarix.ProjectBuilder.Core.ViewModels.Script
{
    using Galtarix.ProjectBuilder.Core.ViewModels.Base;

    /// <summary>
    /// The view model of the script pane: the script shown, of a class or of a folder.
    /// </summary>
    public class ScriptViewModel : ViewModelBase
    {
        /// <summary>The class or folder whose script is shown.</summary>
        public string ScriptName
        {
            get { return GetValue(() => ScriptName); }
            private set { SetValue(() => ScriptName, value); }
        }

        /// <summary>True where ScriptName names a folder, false for a class.</summary>
        public bool IsFolderScript { get; private set; }

        public void ShowScript(string name, bool isFolder)
        {
            IsFolderScript = isFolder;
            ScriptName = name;
        }
    }
}
