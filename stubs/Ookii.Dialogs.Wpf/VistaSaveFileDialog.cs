// Stand-in for Ookii.Dialogs.Wpf.VistaSaveFileDialog: asks for the name of a file to save, through the framework's
// save file dialog.
namespace Ookii.Dialogs.Wpf
{
    /// <summary>
    /// Unlike Ookii's class, which shows the Vista-style dialog where Windows supports it, this
    /// always uses the framework's.
    /// </summary>
    public class VistaSaveFileDialog
    {
        public string Title { get; set; }

        public string Filter { get; set; }

        public string DefaultExt { get; set; }

        public bool AddExtension { get; set; } = true;

        public string InitialDirectory { get; set; }

        public string FileName { get; set; } = string.Empty;

        public bool? ShowDialog()
        {
            var dialog = new Microsoft.Win32.SaveFileDialog
            {
                Title = Title,
                Filter = Filter,
                DefaultExt = DefaultExt,
                AddExtension = AddExtension,
                InitialDirectory = InitialDirectory,
                FileName = FileName
            };
            var result = dialog.ShowDialog();
            if (result == true)
            {
                FileName = dialog.FileName;
            }

            return result;
        }
    }
}
