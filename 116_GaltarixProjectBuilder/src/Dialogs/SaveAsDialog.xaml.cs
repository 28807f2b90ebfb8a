/*
 * Asks for a new project name and root folder, checks them, and on confirmation prepares the
 * target folder, replacing an existing project folder if the user agrees. Start loads the old
 * values into the text boxes, shows the window modally, and copies the edited values back only on
 * a true result. DefaultCommand, CancelCommand and HelpCommand route to OK, Cancel and Help. OK
 * closes the window only when the SaveAs checks pass. Typing in either box strips forbidden
 * characters and refreshes the displayed full path of the project file.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.IO;
using System.Linq;
using Galtarix.OEM;
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.Transformation.Shared.FileExtensions;
using Galtarix.Transformation.Shared.IO;
using Ookii.Dialogs.Wpf;
using Galtarix.Shared.WPF;
using Galtarix.Shared.WPF.Classes;

namespace Galtarix.ProjectBuilder.Dialogs
{
    /// <summary>
    /// Interaction logic for SaveAsDialog.xaml
    /// </summary>
    public partial class SaveAsDialog : Window
    {
        /// <summary>
        /// The context id handed to the help service in Help.
        /// </summary>
        private const int HELP_CONTEXT_ID = 98;

        /// <summary>
        /// Captured in Start and compared in SaveAs to reject a target identical to the current
        /// project.
        /// </summary>
        private string _oldName;
        private string _oldLocation;

        private ICommand _defaultCommand;
        private ICommand _cancelCommand;
        private ICommand _helpCommand;

        public SaveAsDialog()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Each command is created on first read and then cached, so repeated bindings get the same
        /// instance.
        /// </summary>
        public ICommand DefaultCommand
        {
            get
            {
                if (_defaultCommand == null)
                {
                    _defaultCommand = new BaseCommand(
                        "DefaultCommand",
                        obj => OK());
                }

                return _defaultCommand;
            }
        }

        public ICommand CancelCommand
        {
            get
            {
                if (_cancelCommand == null)
                {
                    _cancelCommand = new BaseCommand(
                        "CancelCommand",
                        obj => Cancel());
                }

                return _cancelCommand;
            }
        }

        public ICommand HelpCommand
        {
            get
            {
                if (_helpCommand == null)
                {
                    _helpCommand = new BaseCommand(
                        "HelpCommand",
                        obj => Help());
                }

                return _helpCommand;
            }
        }

        protected override void OnSourceInitialized(EventArgs e)
        {
            base.OnSourceInitialized(e);

            this.HideMinimizeAndMaximizeBoxes();
        }

        #region public methods
        /// <summary>
        /// Shows the modal <see cref="SaveAsDialog"/>
        /// </summary>
        /// <param name="oldName">The name of the project</param>
        /// <param name="oldLocation">The detination path of the project</param>
        /// <param name="convert">Shows if the project should be converted</param>
        /// <param name="newName">The new name of the project</param>
        /// <param name="newLocation">Loacation of the project</param>
        public bool? Start(
            string oldName,
            string oldLocation,
            ref bool convert,
            out string newName,
            out string newLocation)
        {
            // These must be set before ShowDialog, because SaveAs reads them while the modal loop
            // runs.
            _oldName = oldName;
            _oldLocation = oldLocation;

            this.txtProjName.Text = oldName;
            this.txtProjRoot.Text = oldLocation;

            // The out values are assigned before showing, so a cancel hands back the old name and
            // location unchanged.
            newName = oldName;
            newLocation = oldLocation;

            // Hidden rather than Collapsed keeps the checkbox's layout space. On confirm, convert
            // is overwritten from the checkbox whether or not it was shown, and an indeterminate
            // state counts as false.
            this.chkConvert.Visibility = convert ? Visibility.Visible : Visibility.Hidden;

            var result = this.ShowDialog();
            // A false or null result is passed through unchanged, and the out values still hold
            // the old ones.
            if (result != true) return result;

            newName = this.txtProjName.Text;
            newLocation = this.txtProjRoot.Text;
            convert = this.chkConvert.IsChecked ?? false;

            return true;
        }
        #endregion

        #region private methods
        /// <summary>
        /// Checks the new project name and location. Returns false if the name is empty,
        /// if name and location are unchanged, or if an existing project folder with the
        /// new name may not or cannot be replaced.
        /// 
        /// If the project dir doesn't exist then returns true.
        /// </summary>
        private bool SaveAs()
        {
            // The checks run in this order: empty name, creating the root, unchanged target, then
            // an existing project folder. Each failure shows a message and returns false, which
            // keeps the dialog open.
            if (this.txtProjName.Text.Length == 0)
            {
                MessageBox.Show(SaveAsDialog_lng.InvalidName, modMain.m_IOEM.MsgBoxTitle,
                    MessageBoxButton.OK, MessageBoxImage.Exclamation);
                return false;
            }

            // A missing root folder is created here, before the unchanged check runs. A creation
            // error is shown and stops the save.
            if (!Directory.Exists(this.txtProjRoot.Text))
            {
                try
                {
                    Directory.CreateDirectory(this.txtProjRoot.Text);
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.Message, modMain.m_IOEM.MsgBoxTitle,
                        MessageBoxButton.OK, MessageBoxImage.Exclamation);
                    return false;
                }
            }

            // An exact ordinal match of both the root and the name.
            if (this.txtProjRoot.Text == this._oldLocation && this._oldName == this.txtProjName.Text)
            {
                MessageBox.Show(SaveAsDialog_lng.Same, modMain.m_IOEM.MsgBoxTitle,
                    MessageBoxButton.OK, MessageBoxImage.Exclamation);
                return false;
            }

            // For example, root "D:\Projects" and name "Demo" give "D:\Projects\Demo".
            string path = Path.Combine(this.txtProjRoot.Text,this.txtProjName.Text);
            
            if (Directory.Exists(path))
            {
                // Reached only when that folder exists. This repeats the unchanged test while
                // ignoring case and trailing separators. For example, root "D:\Work\" and old
                // location "d:\work" both become "D:\Work" and "d:\work", which match, so the same
                // name is rejected here.
                if (string.Equals(this.txtProjRoot.Text.TrimEnd('\\', '/'), this._oldLocation?.TrimEnd('\\', '/'), StringComparison.OrdinalIgnoreCase)
                    && string.Equals(this.txtProjName.Text, this._oldName, StringComparison.OrdinalIgnoreCase))
                {
                    MessageBox.Show(SaveAsDialog_lng.Same, modMain.m_IOEM.MsgBoxTitle,
                        MessageBoxButton.OK, MessageBoxImage.Exclamation);
                    return false;
                }

                // Answering Yes goes on to delete the whole existing folder recursively.
                MessageBoxResult r = MessageBox.Show(SaveAsDialog_lng.Exists, modMain.m_IOEM.MsgBoxTitle,
                    MessageBoxButton.YesNo, MessageBoxImage.Exclamation);
                if (r == MessageBoxResult.No)
                    return false;

                try
                {
                    //Remove lock file before deleting the directory
                    string[] files = Directory.GetFiles(path, "*" + FileExtension.Lock);
                    // Only the first file matching the lock extension is removed before the
                    // recursive delete. Any I/O error is shown and stops the save.
                    if (files.Length > 0)
                    {
                        File.Delete(files[0]);
                    }

                    Directory.Delete(path, true);
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.Message, modMain.m_IOEM.MsgBoxTitle,
                        MessageBoxButton.OK, MessageBoxImage.Exclamation);
                    return false;
                }
            }

            // True means the project folder did not exist or has just been removed. The folder
            // itself is not created here.
            return true;
        }
        #endregion

        #region events
        private void btnSelBaseFolder_Click(object sender, RoutedEventArgs e)
        {
            // The browser opens at the current root text. Assigning the selection fires
            // txtProjRoot_TextChanged, which cleans it and updates the full path.
            var dialog = new VistaFolderBrowserDialog { ShowNewFolderButton = true };
            dialog.Description = SaveAsDialog_lng.Select_a_root_folder;
            dialog.UseDescriptionForTitle = true;
            dialog.SelectedPath = this.txtProjRoot.Text;

            if (dialog.ShowDialog() == false)
                return;

            this.txtProjRoot.Text = dialog.SelectedPath;
        }

        #region Events for removing invalid characters when typing on Text Boxes
        private void txtProjName_TextChanged(object sender, TextChangedEventArgs e)
        {
            // Aggregate removes every forbidden character one by one; for example "My:Proj"
            // becomes "MyProj". Setting Text raises this handler again, but the cleaned text
            // passes the check, so it does not repeat. Errors during cleanup are swallowed and the
            // notice is still shown.
            if (!NameChecker.IsValidFilename(txtProjName.Text))
            {
                try
                {
                    var removedInvalidChars = NameChecker.InvalidFilenameCharacters.Aggregate(txtProjName.Text,
                        (current, invalidFilenameCharacter) => current.Replace(invalidFilenameCharacter.ToString(), string.Empty));
                    
                    // This moves the caret back one place for the single character just typed,
                    // never below 0.
                    var textSelectionStart = Math.Max(0, txtProjName.SelectionStart-1);

                    txtProjName.Text = removedInvalidChars;

                    // This clamps the caret when more characters were removed than the one step
                    // back covers, for example after a paste.
                    if (textSelectionStart > txtProjName.Text.Length)
                    {
                        textSelectionStart = txtProjName.Text.Length;
                    }

                    txtProjName.SelectionStart = textSelectionStart;
                }
                catch
                {
                }
                MessageBox.Show(string.Format(SaveAsDialog_lng.Msg_Info_CharsNotAllowedForFilename, string.Concat(NameChecker.InvalidFilenameCharacters)), modMain.m_IOEM.MsgBoxTitle, MessageBoxButton.OK, MessageBoxImage.Information);
            }
            UpdateFullPath();
        }

        private void txtProjRoot_TextChanged(object sender, TextChangedEventArgs e)
        {
            // This uses the same cleanup as the name box, but with the path character set.
            if (!NameChecker.IsValidPath(txtProjRoot.Text))
            {
                try
                {
                    var removedInvalidChars = NameChecker.InvalidPathCharacters.Aggregate(txtProjRoot.Text,
                        (current, invalidPathCharacter) => current.Replace(invalidPathCharacter.ToString(), string.Empty));
                    
                    var textSelectionStart = Math.Max(0, txtProjRoot.SelectionStart-1);

                    txtProjRoot.Text = removedInvalidChars;

                    if (textSelectionStart > txtProjRoot.Text.Length)
                    {
                        textSelectionStart = txtProjRoot.Text.Length;
                    }

                    txtProjRoot.SelectionStart = textSelectionStart;
                }
                catch
                {
                }
                MessageBox.Show(string.Format(SaveAsDialog_lng.Msg_Info_CharsNotAllowedForDir, string.Concat(NameChecker.InvalidPathCharacters)), modMain.m_IOEM.MsgBoxTitle, MessageBoxButton.OK, MessageBoxImage.Information);
            }
            // The tooltip shows the full root text, which may be wider than the box.
            txtProjRoot.ToolTip = txtProjRoot.Text;
            UpdateFullPath();
        }

        private void UpdateFullPath()
        {
            // For example, root "D:\Projects" and name "Demo" give "D:\Projects\Demo\Demo" plus
            // the project extension, which is the project folder with a file named after the
            // project.
            var fullPath = Path.Combine(
                txtProjRoot.Text,
                txtProjName.Text,
                txtProjName.Text + FileExtension.Project);
            
            txtFullProjPath.Text = fullPath;
            txtFullProjPath.ToolTip = fullPath;
        }
        #endregion
        private void OK()
        {
            // If SaveAs fails, the window stays open so the user can correct the input.
            bool res = this.SaveAs();

            if (!res) return;

            this.DialogResult = true;
            this.Close();
        }

        private void Cancel()
        {
            this.DialogResult = false;
            this.Close();
        }

        private static void Help()
        {
            // The dialog service is looked up on each call. The method is static because it uses
            // no instance state.
            var service = ServiceLocator.GetService<IProjectBuilderDialogService>();
            service.ShowWebHelp(HELP_CONTEXT_ID);
        }
        #endregion
    }
}
