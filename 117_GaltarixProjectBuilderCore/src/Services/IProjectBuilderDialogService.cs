namespace Galtarix.ProjectBuilder.Core.Services
{
    using System.Windows;

    /// <summary>
    /// The designer's dialogs, with its progress dialog for long runs over documents.
    /// </summary>
    public interface IProjectBuilderDialogService : IDialogService
    {
        void ShowProgressDialog(string title, string message, int maximum, bool canCancel, bool isIndeterminate, int showDelay,
            int minimumDisplayTime, Window owner = null, string details = "", bool showProgressValue = true,
            bool allowMinimize = false, bool topMost = false, bool keepOpen = false);

        void UpdateProgressDialog(int value);

        /// <summary>Sets the title and message of the progress dialog shown.</summary>
        void UpdateProgressDialogSettings(string title, string message, bool isIndeterminate, bool showProgressValue);

        /// <summary>Enables or disables the input of the main window (while a modal message shows).</summary>
        void SetGUIEnabled(bool enabled);

        bool ProgressDialogIsCanceled();

        void HideProgressDialog();

        /// <summary>Shows the project settings on the tab named ("Databases", "Tables", ...); true where they were saved.</summary>
        bool ShowProjectSettings(string tab);

        /// <summary>Shows the designer's web help on the topic.</summary>
        void ShowWebHelp(int helpId);
    }
}
