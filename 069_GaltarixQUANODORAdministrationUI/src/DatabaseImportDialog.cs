/*
 * Reads the database list of a password-protected zip package, then sends the whole package to the
 * server as a stream, with a choice for each database. Choosing a file asks for the zip password
 * and parses the content entry. Only if that works are the file name, password and list replaced.
 * Import relies on those stored values, which is why it starts disabled. The server connection
 * opens only for the import and is closed afterwards, whether the import works or fails.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Galtarix.QUANODOR.ConfigInterface;

namespace Galtarix.QUANODOR.AdministrationUI
{
    /// <summary>
    /// Imports an export package (a zip with its password) into the server: the databases that
    /// the package's Content.xml names are listed, each checked one is active after the import,
    /// and existing databases of the same name are overwritten on request.
    /// </summary>
    public class DatabaseImportDialog : Form
    {
        private readonly LoginCredentials _credentials;
        private string _password;
        private TextBox txt_FileName;
        private CheckedListBox chLibo_Databases;
        private CheckBox checkBox_Overwrite;
        private Button btn_Import;

        public bool ExitBecauseOfBadLoginCredential { get; private set; }

        public DatabaseImportDialog(LoginCredentials credentials)
        {
            _credentials = credentials;
            InitializeComponent();
        }

        private void btn_OpenFile_Click(object sender, EventArgs e)
        {
            var openFile = new OpenFileDialog { Filter = "Zip (*.zip)|*.zip" };
            if (openFile.ShowDialog() != DialogResult.OK)
            {
                return;
            }
            var passwordDialog = new ZipPasswordDialog(false, openFile.FileName);
            if (passwordDialog.ShowDialog() != DialogResult.OK)
            {
                return;
            }
            try
            {
                List<DatabaseImportExportSettings> content;
                // The zip is opened only to read the content entry and is disposed at once; the
                // server later gets the whole file, not these entries.
                using (var zip = new ICSharpCode.SharpZipLib.Zip.ZipFile(openFile.FileName) { Password = passwordDialog.Password })
                {
                    Stream contentFile = zip.GetInputStream(zip.GetEntry(DatabaseImportExportSettings.ImportExportContentFilename));
                    content = DatabaseImportExportSettings.ReadContentFileAndSettings(contentFile, string.Empty, null, DatabaseImportExportSettings.VersionNumber);
                }
                // Reached only when the content parsed; on any exception the catch below leaves
                // the previous file name, password and list as they were.
                txt_FileName.Text = openFile.FileName;
                _password = passwordDialog.Password;
                chLibo_Databases.Items.Clear();
                // Every database starts checked, so by default all of them are active after the
                // import.
                content.ForEach(database => chLibo_Databases.Items.Add(database.DatabaseName, true));
                // A package that names no databases leaves Import disabled.
                btn_Import.Enabled = chLibo_Databases.Items.Count > 0;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private void btn_Import_Click(object sender, EventArgs e)
        {
            QUANODORStreamingProxy streaming = null;
            Cursor = Cursors.WaitCursor;
            try
            {
                var message = new FileImportDatabaseMessage { Password = _password };
                // Every listed database is sent, checked or not: the check only decides whether it
                // is active after the import, and the single overwrite box applies to all of them.
                for (int i = 0; i < chLibo_Databases.Items.Count; i++)
                {
                    message.DatabaseSettings.Add(new ImportDatabaseSettings
                    {
                        DatabaseName = (string)chLibo_Databases.Items[i],
                        DatabaseIsActiveAfterImport = chLibo_Databases.GetItemChecked(i),
                        OverwriteExistingDatabase = checkBox_Overwrite.Checked
                    });
                }
                streaming = ConnectionHelper.ConnectToStream(_credentials.ServerName, _credentials.InstanceName, _credentials.ServerPort, _credentials.IsSingleSignOn,
                    _credentials.Domain, _credentials.Username, _credentials.GetPassword());
                // The file stream is closed as soon as the server call returns or throws.
                using (message.FileStream = File.OpenRead(txt_FileName.Text))
                {
                    streaming.ImportDatabasesFromStream(message);
                }
                DialogResult = DialogResult.OK;
                Close();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                // Runs after success and failure alike, so the cursor resets and the stream proxy
                // is closed even when the import throws.
                Cursor = Cursors.Default;
                if (streaming != null)
                {
                    streaming.CloseProxy();
                }
            }
        }

        private void InitializeComponent()
        {
            txt_FileName = new TextBox { Location = new Point(12, 12), Size = new Size(300, 20), ReadOnly = true };
            var btn_OpenFile = new Button { Text = "...", Location = new Point(318, 10), Size = new Size(32, 23) };
            chLibo_Databases = new CheckedListBox { Location = new Point(12, 42), Size = new Size(338, 124) };
            checkBox_Overwrite = new CheckBox { Text = MainAdministrationDialog_lng.OverwriteExistingDatabases, Location = new Point(12, 174), AutoSize = true };
            btn_Import = new Button { Text = MainAdministrationDialog_lng.Import, Location = new Point(194, 204), Size = new Size(75, 23), Enabled = false };
            var cancel = new Button { Text = MainAdministrationDialog_lng.Cancel, Location = new Point(275, 204), Size = new Size(75, 23), DialogResult = DialogResult.Cancel };
            btn_OpenFile.Click += btn_OpenFile_Click;
            btn_Import.Click += btn_Import_Click;
            Controls.AddRange(new Control[] { txt_FileName, btn_OpenFile, chLibo_Databases, checkBox_Overwrite, btn_Import, cancel });
            CancelButton = cancel;
            Text = MainAdministrationDialog_lng.ImportDatabases;
            ClientSize = new Size(362, 239);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
        }
    }
}
