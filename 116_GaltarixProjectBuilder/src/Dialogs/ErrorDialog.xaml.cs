/*
 * Shows an error message and an optional stack trace in a modal window. The user can copy or save
 * the combined text, break into the debugger, or close the dialog with a true or false result.
 * SetError fills both fields and should run before the dialog is shown. After that, an empty stack
 * trace box is the only sign that no trace exists, and the copy, save and expand handlers all test
 * for it.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using Galtarix.Shared.WPF;
using Ookii.Dialogs.Wpf;

namespace Galtarix.ProjectBuilder.Dialogs
{
    /// <summary>
    /// Interaction logic for ErrorDialog.xaml
    /// </summary>
    public partial class ErrorDialog : Window
    {
        public ErrorDialog()
        {
            InitializeComponent();
        }

        protected override void OnSourceInitialized(EventArgs e)
        {
            base.OnSourceInitialized(e);

            // This runs after the base call because WPF has created the window handle only once
            // the source is initialized, and changing the title bar buttons needs that handle.
            this.HideMinimizeAndMaximizeBoxes();
        }

        /// <summary>
        /// Sets the error as a <see cref="string"/> and <see cref="Exception"/>
        /// </summary>
        /// <param name="message">The Message as <see cref="string"/></param>
        /// <param name="ex">The <see cref="Exception"/> object</param>
        public void SetError(string message, Exception ex)
        {
            this.MessageTextBlock.Text = message;
            // A null exception, or one whose StackTrace is null (for example, never thrown),
            // collapses the box and empties its text. That empty text is what the other handlers
            // check.
            if (ex != null && ex.StackTrace != null)
            {
                // The localized label is prefixed here, so the copied and saved text needs no
                // separate label for the trace.
                this.StacktraceTextBox.Text = ErrorDialog_lng.StackTrace + ":\n" + ex.StackTrace;
            }
            else
            {
                this.StacktraceTextBox.Visibility = System.Windows.Visibility.Collapsed;
                this.StacktraceTextBox.Text = "";
            }
        }

        #region events
        private void btnCopy_Click(object sender, RoutedEventArgs e)
        {
            // The copied text is the localized Message label, a colon, a newline and the message,
            // followed by a newline and the labelled trace when one exists.
            if (this.StacktraceTextBox.Text.Length > 0)
            {
                Clipboard.SetText(
                ErrorDialog_lng.Message + ":\n" + this.MessageTextBlock.Text + "\n" + this.StacktraceTextBox.Text,
                TextDataFormat.UnicodeText
                );
            }
            else
            {
                Clipboard.SetText(
                ErrorDialog_lng.Message + ":\n" + this.MessageTextBlock.Text,
                TextDataFormat.UnicodeText
                );
            }
        }

        private void btnSave_Click(object sender, RoutedEventArgs e)
        {
            string text;
            // This builds the same text as the copy handler, so the clipboard and the saved file
            // match.
            if (this.StacktraceTextBox.Text.Length > 0)
            {
                text = ErrorDialog_lng.Message + ":\n" + this.MessageTextBlock.Text + "\n" + this.StacktraceTextBox.Text;
            }
            else
            {
                text = ErrorDialog_lng.Message + ":\n" + this.MessageTextBlock.Text;
            }
             
			//dialog window set up
            var saveDialog = new VistaSaveFileDialog();

            saveDialog.Title = ErrorDialog_lng.SaveAs;
            saveDialog.Filter = ErrorDialog_lng.Filter;
            // Together with AddExtension, this appends .txt when the user types a file name with
            // no extension.
            saveDialog.DefaultExt = ".txt";
            saveDialog.AddExtension = true;

            //default to My Computer
            saveDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyComputer);

            // Canceling returns false here, so no file is created.
            if (saveDialog.ShowDialog() == false) return; //dialog canceled -> abort

            // Open the file for writing
            var file = new StreamWriter(saveDialog.FileName, false, Encoding.UTF8);
            // Write the text
            file.Write(text);

            // Close the file
            file.Close();
        }

        /// <summary>
        /// Closes the dialog with a positive result
        /// </summary>
        private void btnExit_Click(object sender, RoutedEventArgs e)
        {
            // Exit closes with true and OK closes with false, so a ShowDialog caller can tell the
            // two buttons apart.
            this.DialogResult = true;
            this.Close();
        }

        private void btnDebug_Click(object sender, RoutedEventArgs e)
        {
            // Pauses an attached debugger at this point so the live state can be inspected.
            Debugger.Break();
        }

        private void btnOK_Click(object sender, RoutedEventArgs e)
        {
            this.DialogResult = false;
            this.Close();
        }

        private void btnToggle_Toggle(object sender, RoutedEventArgs e)
        {
            // Checked means expanded. The trace box becomes visible only when there is trace text.
            // Collapsing hides both the trace and the extra buttons.
            if (this.btnToggle.IsChecked.Value)
            {
                this.imgToggle.Source = Tools.LoadBitmapImageFromResources("/Images/ExtendClose16.png");
                if (this.StacktraceTextBox.Text.Length > 0)
                {
                    this.StacktraceTextBox.Visibility = System.Windows.Visibility.Visible;
                }
                this.ExpandedButtons.Visibility = System.Windows.Visibility.Visible;
            }
            else
            {
                this.imgToggle.Source = Tools.LoadBitmapImageFromResources("/Images/ExtendOpen16.png");
                this.StacktraceTextBox.Visibility = System.Windows.Visibility.Collapsed;
                this.ExpandedButtons.Visibility = System.Windows.Visibility.Collapsed;
            }
        }
        #endregion
    }
}
