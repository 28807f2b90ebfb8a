// Stand-in for Ookii.Dialogs.Wpf.VistaFolderBrowserDialog: picks a folder, through the framework's folder browser.
using System.Windows;

namespace Ookii.Dialogs.Wpf
{
    public class VistaFolderBrowserDialog
    {
        public string Description { get; set; } = string.Empty;

        public bool UseDescriptionForTitle { get; set; }

        public bool ShowNewFolderButton { get; set; } = true;

        public string SelectedPath { get; set; } = string.Empty;

        public bool? ShowDialog()
        {
            return ShowDialog(null);
        }

        /// <summary>
        /// The owner is ignored in this stub, unlike Ookii, which shows the dialog as owned by that
        /// window.
        /// </summary>
        public bool? ShowDialog(Window owner)
        {
            using (var dialog = new System.Windows.Forms.FolderBrowserDialog())
            {
                dialog.Description = Description;
                dialog.ShowNewFolderButton = ShowNewFolderButton;
                dialog.SelectedPath = SelectedPath;
                if (dialog.ShowDialog() != System.Windows.Forms.DialogResult.OK)
                {
                    return false;
                }

                SelectedPath = dialog.SelectedPath;
                return true;
            }
        }
    }
}
