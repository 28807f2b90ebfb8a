using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Galtarix.QUANODOR.ClientInterface;
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Global;
using ConnectionHelper = Galtarix.QUANODOR.ConfigInterface.ConnectionHelper;

namespace Galtarix.QUANODOR.AdministrationUI
{
    public partial class ImportSettingsTextFileForm : Form
    {
        // Information about the Server to communicate to
        private LoginCredentials m_LoginCredentials;

        // DBName
        private string m_DatabaseName;
        
        // Use the text file which will be uploaded, or use a text File located on the server itself
        private bool m_bUseUploadFile;

        /// <summary>
        /// Trace if a file was uploaded after selecting it
        /// This must be set, because we provide a start delay of the service, so in case the client gets
        /// a timeout we want to continue importing settings
        /// </summary>
        private bool m_bUploadDone;

        /// <summary>
        /// Empty until a check passes, and not cleared when a later check fails. After a successful
        /// import it holds the value that was sent.
        /// </summary>
        public string SourceFile { get; private set; }

        // Command to Import a DB has been sent
        public bool bImportIsRunning { get; private set; }

        /// <summary>
        /// True, if login was false during timeout
        /// </summary>
        public bool ExitBecauseOfBadLoginCredential { get; private set; }

        /// <summary>
        /// True, if e.g. entered new password, etc.
        /// </summary>
        public bool LoginCredentialsChanged { get; private set; }


        // ConfigProxy to talk to Remote Part        
        private QUANODORConfigProxy m_ConfigProxy;        

        /// <summary>
        /// Ctor loading language specific resources
        /// </summary>
        public ImportSettingsTextFileForm(LoginCredentials oLoginCredentials, string DatabaseName)
        {
            InitializeComponent();
            Text = string.Format(MainAdministrationDialog_lng.ImportSettingsDialogHeadlineForText, DatabaseName);

            // Hooked before the control is initialised and reloaded, so events it raises from then
            // on reach this form.
            ctlImportSettings_General1.ColumnsSelectionChanged += new ImportSettingsGeneralControl.ColumnsSelectionChangedHandler(ctlImportSettings_General1_ColumnsSelectionChanged);            
            ctlImportSettings_General1.BadLoginCredentialsAfterTimeOutOccurs += new ImportSettingsGeneralControl.BadLoginCredentialsHandler(ctlImportSettings_General1_BadLoginCredentialsAfterTimeOutOccurs);
            ctlImportSettings_General1.LoginCredentialsChanged += new ImportSettingsGeneralControl.LoginCredentialsChangedHandler(ctlImportSettings_General1_LoginCredentialsChanged);

            // Must run before the control is initialised, because it creates the credential copy
            // and the proxy passed to it.
            InitializeMembers(oLoginCredentials, DatabaseName);
            ctlImportSettings_General1.InitializeMembers(m_LoginCredentials, m_DatabaseName, m_ConfigProxy, eDatabaseType.TextFile);

            ReloadDBSettingsAtStart();
        }

        private void CloseConnectionProxy()
        {
            if (null != m_ConfigProxy)
            {
                m_ConfigProxy.CloseProxy();
            }
        }

        /// <summary>
        /// Avoid NullRefExceptions and Validate contents of all members
        /// </summary> 
        private void InitializeMembers(LoginCredentials credentials, string databaseName)
        {
            // This form keeps its own copy, which goes to the control and is used for the
            // streaming connection.
            m_LoginCredentials = new LoginCredentials(credentials);
            m_DatabaseName = databaseName;

            SourceFile = string.Empty;
            // The designer checks the download option, so this starts as false.
            m_bUseUploadFile = radioButton_UploadFile.Checked;

            ExitBecauseOfBadLoginCredential = false;
            LoginCredentialsChanged = false;

            // Only gets created if previously one was created
            m_ConfigProxy = null;

            try
            {
                // The proxy stays null if this throws; later code checks for null before using it.
                m_ConfigProxy = ConnectionHelper.Connect(credentials.ServerName, credentials.InstanceName, credentials.ServerPort, credentials.IsSingleSignOn, credentials.Domain, credentials.Username, credentials.GetPassword(), true);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);                
                // The dialog is closed from within the constructor, and the caller receives Abort.
                DialogResult = DialogResult.Abort;
                Close();
            }

            bImportIsRunning = false;

            Text = string.Format(MainAdministrationDialog_lng.ImportSettingsDialogHeadlineForText, databaseName);
            openFileDialog1.Filter = MainAdministrationDialog_lng.FilterSourceFile;            
        }

        // Use file from user computer
        private void radioButton_UploadFile_MouseClick(object sender, MouseEventArgs e)
        {
            try
            {
                // Not if already true
                if (m_bUseUploadFile)
                {
                    // Clicking the option that is already selected must not reset m_bUploadDone.
                    return;
                }

                // Switching to upload drops any earlier upload, so Import stays disabled until the
                // chosen file is uploaded.
                m_bUseUploadFile = true;

                // Set up such that it shows that there is no selected File                            

                m_bUploadDone = false;
                UpdateGUI(false);
            }
            catch (ExceptionTimeOut)
            {
                // A timeout is ignored here without a message; any other exception is shown.
                return;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        // Use file from Server
        private void radioButton_DownloadFile_MouseClick(object sender, MouseEventArgs e)
        {
            try
            {
                // Not if already true
                if (!m_bUseUploadFile)
                {
                    return;
                }

                m_bUseUploadFile = false;
                UpdateGUI(false);
            }
            catch (ExceptionTimeOut)
            {
                return;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);  
            }
        }

        // If the 'FilePathName to upload' is manually changed and set to any text, it should NOT be uploaded, but when starting uploading UpdateGUI must notice this
        private void textBox_FileUpload_TextChanged(object sender, EventArgs e)
        {
            try
            {
                string filePathName = textBox_FileUpload.Text;
                // Case-sensitive check on the last four characters; "a.csv" (length 5) enables
                // Upload, while ".csv" alone or "a.CSV" does not.
                if (filePathName.Length > 4 && (filePathName.Substring(filePathName.Length - 4) == ".txt" || filePathName.Substring(filePathName.Length - 4) == ".csv"))
                {
                    button_UpLoad.Enabled = true;
                }
                else
                {
                    button_UpLoad.Enabled = false;
                }
            }
            catch (ExceptionTimeOut)
            {
                return;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);                
            }
        }

        // Not the best way to notice the text change event, but at least when pressing enter the following will be done
        private void textBox_FileDownload_KeyPress(object sender, KeyPressEventArgs e)
        {
            try
            {
                if (e.KeyChar == '\r')
                {
                    if (!string.IsNullOrEmpty(textBox_FileDownload.Text))
                    {
                        UpdateGUI(false);
                    }
                }
            }
            catch (ExceptionTimeOut)
            {
                return;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }       

        private void button_SearchDownloadFile_Click(object sender, EventArgs e)
        {
            string initialDirectory = string.Empty;
            // find UNCPath of the machine -> \\computername
            string defaultDir = @"\\" + Environment.MachineName;

            try
            {
                // try to use the directory of the stored file
                if (String.IsNullOrEmpty(textBox_FileDownload.Text))
                {
                    initialDirectory = defaultDir;
                }
                else
                {
                    // An invalid path in the box makes FileInfo throw; the message box below shows
                    // it, and the dialog is not opened.
                    FileInfo fileInfo = new FileInfo(textBox_FileDownload.Text);
                    if (fileInfo != null)
                    {
                        // we can extract the path
                        initialDirectory = fileInfo.Directory.FullName;
                    }
                    else
                    {
                        initialDirectory = defaultDir;
                    }
                }
                
                openFileDialog1.InitialDirectory = initialDirectory;                
                // The dialog is shared with the upload browser, so its file name is cleared so the
                // upload path is not preselected.
                openFileDialog1.FileName = string.Empty;

                if (openFileDialog1.ShowDialog() == DialogResult.OK)
                {
                    textBox_FileDownload.Text = openFileDialog1.FileName;
                    UpdateGUI(false);
                }
            }
            catch (ExceptionTimeOut)
            {
                return;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);                
            }  
        }

        // Search on own computer for text file to upload
        private void button_FileSelection_Upload_Click(object sender, EventArgs e)
        {
            try
            {
                // Clears the folder left by the server-file browser, and prefills the current
                // upload path.
                openFileDialog1.InitialDirectory = string.Empty;
                openFileDialog1.FileName = textBox_FileUpload.Text;

                if (openFileDialog1.ShowDialog() == DialogResult.OK)
                {
                    // A newly chosen file invalidates any earlier upload.
                    m_bUploadDone = false;
                    textBox_FileUpload.Text = openFileDialog1.FileName;                    
                    UpdateGUI(false);
                }
            }
            catch (ExceptionTimeOut)
            {
                return;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);                
            } 
        }

        private void button_UpLoad_Click(object sender, EventArgs e)
        {
            // Get FilePathName from text box
            string newFilePathName = textBox_FileUpload.Text;
            // Reset before validating, so an early return or a thrown upload leaves the flag false
            // and Import disabled.
            m_bUploadDone = false;

            // The finally block restores the cursor on every exit, including the early return.
            this.Cursor = Cursors.WaitCursor;            
            try
            {
                if (!FileExistAndPathNameExtensionValid(newFilePathName))
                {
                    MessageBox.Show(string.Format(MainAdministrationDialog_lng.BadSourceFile, newFilePathName), MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    textBox_FileUpload.Focus();
                    return;
                }

                // Transfer from local file to service
                // upload file name and file stream to the service               
                UploadFile(textBox_FileUpload.Text);
                // keep track that we uploaded a file
                m_bUploadDone = true;

                UpdateGUI(false);
            }
            catch (ExceptionTimeOut)
            {
                return;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);                
            }
            finally
            {
                this.Cursor = Cursors.Default;
            }
        }

        // In order to use the F1 help key on the GUI
        private void groupBox_SourceFile_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
            if (e.KeyCode.Equals(Keys.F1))
            {
                OpenHelp();
            }
        }

        /// <summary>
        /// Performs action
        /// </summary> 
        private void button_Cancel_Click(object sender, EventArgs e)
        {
            try
            {
                DialogResult = DialogResult.Cancel;
                Close();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Performs action
        /// </summary> 
        private void button_Import_Click(object sender, EventArgs e)
        {
            // validate
            try
            {
                DatabaseProperties properties = GeneratePropertiesFromGUI();

                // The name must be non-empty and have no leading or trailing whitespace, e.g. "
                // db" is rejected.
                if (String.IsNullOrEmpty(properties.DatabaseName) || (properties.DatabaseName != properties.DatabaseName.Trim()))
                {
                    MessageBox.Show(MainAdministrationDialog_lng.ErrorInvalidDatabaseName, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }

                if (string.IsNullOrEmpty(properties.DatabaseSource))
                {
                    MessageBox.Show(MainAdministrationDialog_lng.ErrorNoDBSource, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);                    
                    return;
                }
                
                // ImportDatabase rebuilds the properties from the GUI rather than reusing these.
                ImportDatabase();                
            }
            catch (ExceptionTimeOut)
            {
                return;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            } 
        }

        private void button_Help_Click(object sender, EventArgs e)
        {
            OpenHelp();
        }

        private void Frm_ImportSettingsTextFile_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            OpenHelp();
        }

        /// <summary>
        /// Closes connections
        /// </summary>
        private void ImportSettingsTextFileForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Runs on every close (Cancel, Abort or after import), so the proxy is always closed
            // and the handlers are always removed.
            CloseConnectionProxy();           

            ctlImportSettings_General1.ColumnsSelectionChanged -= new ImportSettingsGeneralControl.ColumnsSelectionChangedHandler(ctlImportSettings_General1_ColumnsSelectionChanged);
            ctlImportSettings_General1.BadLoginCredentialsAfterTimeOutOccurs -= new ImportSettingsGeneralControl.BadLoginCredentialsHandler(ctlImportSettings_General1_BadLoginCredentialsAfterTimeOutOccurs);
            ctlImportSettings_General1.LoginCredentialsChanged -= new ImportSettingsGeneralControl.LoginCredentialsChangedHandler(ctlImportSettings_General1_LoginCredentialsChanged);
        }

        // Received when the columns to import got changed by the control
        private void ctlImportSettings_General1_ColumnsSelectionChanged(object sender, bool NoColumnsSelected)
        {
            // Import is enabled exactly when the control passes true. This overrides the state
            // that UpdateGUI set from the source file check.
            button_Import.Enabled = NoColumnsSelected;
        }

        // Event raised by control, to properly close the form
        void ctlImportSettings_General1_BadLoginCredentialsAfterTimeOutOccurs(object sender)
        {
            // Abort together with the flag lets the caller tell a bad login from a failed connect
            // in InitializeMembers, which also aborts but leaves the flag false.
            DialogResult = DialogResult.Abort;
            ExitBecauseOfBadLoginCredential = true;
            Close();
        }

        void ctlImportSettings_General1_LoginCredentialsChanged(object sender)
        {
            LoginCredentialsChanged = true;
        }

        // Enables/Disables and Checks/Unchecks the Radio Button based on User choice
        private void UpdateGUI(bool bReloadSettings)
        {
            // Depending on UseUploaded File we check/uncheck - enable/disable some GUI                    
            if (m_bUseUploadFile)
            {
                radioButton_UploadFile.Checked = true;
                radioButton_DownloadFile.Checked = false;

                textBox_FileUpload.Enabled = true;
                textBox_FileDownload.Enabled = false;

                button_FileSelection_Upload.Enabled = true;
                button_SearchDownloadFile.Enabled = false;

                // Upload button is enabled when entered Text into textBox_FileUpload gets a FilePathName
                if (string.IsNullOrEmpty(textBox_FileUpload.Text))
                {
                    // Any non-empty text enables Upload here, and CheckIfSourceFileIsValid may
                    // disable it again for an empty file. In the text box handler, Upload is
                    // enabled only when the text ends in ".txt" or ".csv".
                    button_UpLoad.Enabled = false;
                }
                else
                {
                    button_UpLoad.Enabled = true;
                }
            }
            else
            {
                radioButton_UploadFile.Checked = false;
                radioButton_DownloadFile.Checked = true;

                textBox_FileUpload.Enabled = false;
                textBox_FileDownload.Enabled = true;

                button_FileSelection_Upload.Enabled = false;
                button_SearchDownloadFile.Enabled = true;

                button_UpLoad.Enabled = false;
            }

            // This must run before the call below, because it is the only place that sets
            // SourceFile to the checked path.
            bool bSourceFileValid = CheckIfSourceFileIsValid(true);
            button_Import.Enabled = bSourceFileValid;

                            
            this.ctlImportSettings_General1.SourceFileChanged(SourceFile, m_bUseUploadFile, m_bUploadDone, bSourceFileValid, bReloadSettings);
            // Repaints immediately rather than waiting for the message loop.
            this.Refresh();            
        }

        /// <summary>
        /// Checks if source file is valid
        /// If not, the background of the chosen source file is drawn red
        /// Doesn't check if columns were selected, because this is already done elsewhere
        /// </summary>
        /// <returns>Returns true, if source file is valid</returns>
        private bool CheckIfSourceFileIsValid(bool DisplayMessageBoxIfSourceInvalid)
        {
            bool bSourceFileValid = false;
            // LightCoral marks an invalid server path.
            Color colorColumnToImportValid = Color.LightCoral;

            // Distinguish the two options
            textBox_FileDownload.BackColor = Color.Empty;
            // Both colours are reset on every call, so an earlier red mark never outlives a later
            // check.
            textBox_FileUpload.BackColor = Color.Empty;

            // The flag only governs the server path messages; the empty-file message below is
            // always shown.
            if (m_bUseUploadFile) // use selected file by user
            {
                // Get FilePathName from text box
                string filePathName = textBox_FileUpload.Text;

                // check if file exists
                if (!FileExistAndPathNameExtensionValid(filePathName))
                {                    
                    textBox_FileUpload.Focus();
                    bSourceFileValid = false;                    
                    toolTip1.SetToolTip(textBox_FileUpload, string.Format(MainAdministrationDialog_lng.BadSourceFile, filePathName));
                }
                else // Strings, etc. already validated before
                {
                    // Check if file is empty
                    if (CheckIfFileIsEmpty(filePathName))
                    {
                        // file is completely empty
                        MessageBox.Show(MainAdministrationDialog_lng.FileIsEmpty, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);                        
                        bSourceFileValid = false;
                        button_UpLoad.Enabled = false;
                    }
                    else
                    {
                        bSourceFileValid = true;
                        SourceFile = textBox_FileUpload.Text; // Sourcefile gets set here to the local file. In the next step (Button Import) it gets its value from this property                        
                    }
                }

                // A valid local file still counts as invalid until it has been uploaded, so Import
                // stays disabled; SourceFile has already been set above.
                if (!m_bUploadDone) // check if any file is uploaded
                {
                    button_UpLoad.Focus();
                    bSourceFileValid = false;                    
                }
            }
            else // use file from computer that hosts the service
            {
                string filePathName = textBox_FileDownload.Text;

                // check if file exists
                if (!FileExistAndPathNameExtensionValid(filePathName))
                {
                    // An empty server path is invalid but gets no message or colour, as when the
                    // dialog opens without a stored source.
                    if (!string.IsNullOrEmpty(filePathName))
                    {
                        if (DisplayMessageBoxIfSourceInvalid)
                        {
                            MessageBox.Show(string.Format(MainAdministrationDialog_lng.NotUNCPath, filePathName), MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);                            

                            toolTip1.SetToolTip(textBox_FileDownload, string.Format(MainAdministrationDialog_lng.NotUNCPath, filePathName));
                            textBox_FileDownload.BackColor = colorColumnToImportValid;
                        }
                        
                    }  
                    textBox_FileDownload.Focus();                    
                    bSourceFileValid = false;                    
                }
                else if (!filePathName.Substring(0, 2).Contains(@"\"))
                {
                    // This branch is reached only for a path that exists and contains ".csv" or
                    // ".txt", so it has at least four characters and Substring(0, 2) cannot throw.
                    // A path counts as a server path when a backslash is among its first two
                    // characters, e.g. "\\host\share\a.csv" passes but "C:\a.csv" does not.
                    if (DisplayMessageBoxIfSourceInvalid)
                    {
                        MessageBox.Show(string.Format(MainAdministrationDialog_lng.NotUNCPath, filePathName), MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);

                        toolTip1.SetToolTip(textBox_FileDownload, string.Format(MainAdministrationDialog_lng.NotUNCPath, filePathName));
                        textBox_FileDownload.BackColor = colorColumnToImportValid;
                    }

                    textBox_FileDownload.Focus();
                    bSourceFileValid = false;
                }
                else // Strings, etc. already validated before
                {
                    // Check if file is empty
                    if (CheckIfFileIsEmpty(filePathName))
                    {
                        // file is completely empty
                        MessageBox.Show(MainAdministrationDialog_lng.FileIsEmpty, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                        bSourceFileValid = false;
                    }
                    else
                    {                                            
                        bSourceFileValid = true;
                        SourceFile = textBox_FileDownload.Text; // Sourcefile gets set here to the local file. In the next step (Button Import) it gets its value from this property                        
                    }
                }
            }
            return bSourceFileValid;
        }

        private bool CheckIfFileIsEmpty(string filename)
        {
            // A missing file counts as empty, and so does a 0-byte file.
            bool result = true; // assume empty, because we do not know if the file exists         
            if (File.Exists(filename))
            {
                FileInfo fileInfo = new FileInfo(filename);
                if (fileInfo.Length > 0)
                {
                    result = false; // not empty
                }                
            }
            return result;
        }

        /// <summary>
        /// This method gets called when the dialog is opened and
        /// it needs to reload some of the values from the database configuration and display it
        /// </summary> 
        private void ReloadDBSettingsAtStart()
        {
            if (null != m_ConfigProxy)
            {
                // Get Db Properties
                DatabaseProperties properties = null;
                bool bSourceFileValid = false;


                // Properties are loaded only for these three states; otherwise null is passed to
                // the control.
                eDatabaseConfigurationStatus status = eDatabaseConfigurationStatus.Created;
                status = m_ConfigProxy.GetDatabaseStatus(m_DatabaseName);
                if (status == eDatabaseConfigurationStatus.Created ||
                    status == eDatabaseConfigurationStatus.Ready ||
                    status == eDatabaseConfigurationStatus.Importing)
                {                    
                    // Get Db Properties
                    properties = m_ConfigProxy.GetDatabaseProperties(m_DatabaseName);

                    // Save uploaded File
                    m_bUseUploadFile = properties.UseUploadedFile;
                    if (properties.UseUploadedFile)
                    {
                        radioButton_UploadFile.Checked = true;
                        radioButton_DownloadFile.Checked = false;
                        textBox_FileUpload.Text = properties.DatabaseSource;
                        button_UpLoad.Enabled = true;

                        // The stored source was uploaded earlier and is already on the service, so
                        // it counts as valid and uploaded whatever the local check returns. The
                        // check runs only to set SourceFile, the tooltip and the colours; with
                        // m_bUploadDone still false it always returns false here.
                        CheckIfSourceFileIsValid(false);
                        bSourceFileValid = true;
                        m_bUploadDone = true;
                    }
                    else
                    {
                        radioButton_UploadFile.Checked = false;
                        radioButton_DownloadFile.Checked = true;
                        textBox_FileDownload.Text = properties.DatabaseSource;
                        button_UpLoad.Enabled = false;

                        bSourceFileValid = CheckIfSourceFileIsValid(false);
                    }

                    // Tell control about source file, though it is event raised from us
                    this.ctlImportSettings_General1.SourceFileChanged(properties.DatabaseSource, m_bUseUploadFile, m_bUploadDone, bSourceFileValid, true);

                }
                
                this.ctlImportSettings_General1.ReloadDatabaseSettingsAtStart(properties);                
            }
            
            // Runs even without a proxy, and with messages enabled, so a stored server path that
            // fails the check is reported when the dialog opens.
            UpdateGUI(true);
        }

        /// <summary>
        /// Xml compare filepath does not work.
        /// In contrary to that, the absolute file paths are also checked in here for correct extension.
        /// Also Files can be empty other than having to be checked for an Xml File.
        /// </summary>
        internal static bool FileExistAndPathNameExtensionValid(string Filename)
        {
            if (File.Exists(Filename))
            {
                // Only the text is checked, and it is case-sensitive: "list.CSV" fails, while any
                // path containing ".csv" somewhere, e.g. "a.csv.bak", passes.
                if (Filename.Contains(".csv") || Filename.Contains(".txt"))
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// This method opens a file stream, creates a FileUploadMessage and uploads the file to the server service
        /// </summary>
        /// <param name="Filename">The name of the this local file</param>
        private void UploadFile(string Filename)
        {
            IKSMSStreaming QUANODORStreamingProxy = null;
            var fileInfo = new FileInfo(Filename);
            
            // The message carries the file's name (without its local folder) and the database name.
            FileUploadMessage QUANODOR_Import_Upload_Msg = new FileUploadMessage(fileInfo.Name, m_DatabaseName);

            QUANODORStreamingProxy = ConnectionHelper.ConnectToStream(m_LoginCredentials.ServerName, m_LoginCredentials.InstanceName, m_LoginCredentials.ServerPort, m_LoginCredentials.IsSingleSignOn, m_LoginCredentials.Domain, m_LoginCredentials.Username, m_LoginCredentials.GetPassword());

            // The file is opened only after the streaming connection exists, so a failed
            // connection never opens it.
            QUANODOR_Import_Upload_Msg.FileStream = File.OpenRead(Filename);

            QUANODORStreamingProxy.UploadFileToServer(QUANODOR_Import_Upload_Msg);
        }

        /// <summary>
        /// Shows help file
        /// </summary> 
        private void OpenHelp()
        {
            try
            {
                HelpAccessor.ShowWebHelp(7010, this.Text);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Generates a Database Properties message which ges passed with the server to actually do the action
        /// </summary>        
        private DatabaseProperties GeneratePropertiesFromGUI()
        {
            DatabaseProperties properties = ctlImportSettings_General1.GeneratePropertiesFromGUI();
            return properties;
        }

        /// <summary>
        /// Perform the Import of this database by sending a command to the service
        /// </summary> 
        private void ImportDatabase()
        {
            DatabaseProperties properties = GeneratePropertiesFromGUI();

            // The wait cursor stays set until the import either fails or closes the form.
            this.Cursor = Cursors.WaitCursor;

            if (properties.UseUploadedFile)
            {
                // upload text file from client to server: deactivate automatic update
                // otherwise after the text-file import it will be started automatically                
                properties.AutomaticUpdate.UseAutomaticUpdate = false;
                // Clearing the time together with the flag leaves no scheduled update in the sent
                // properties.
                properties.AutomaticUpdate.UpdateAt = null;

                FileInfo fileInfo = new FileInfo(properties.DatabaseSource);
                // The service keeps the uploaded copy, so only the bare name is sent, e.g.
                // "C:\data\list.csv" becomes "list.csv".
                properties.DatabaseSource = fileInfo.Name; // DatabaseSource may only contain the file name but not the fully qualified name
            }
            
            try
            {
                m_ConfigProxy.ImportDatabase(properties);

                // Set only after the service accepted the command; if the call throws, the dialog
                // stays open with DialogResult unchanged.
                bImportIsRunning = true;

                DialogResult = DialogResult.OK;
                // Set after the call succeeds; for an uploaded file it holds only the file name
                // sent above.
                SourceFile = properties.DatabaseSource;

                Close();
            }
            catch (ExceptionTimeOut)
            {
                // Timeouts are passed up to the button handler, which ignores them.
                this.Cursor = Cursors.Default;
                throw;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);

                // On success the cursor is not reset, because the form closes.
                this.Cursor = Cursors.Default;                
            }
        }
    }
}
