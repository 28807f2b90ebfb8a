/*
 * Implements a Windows Forms user control for administering the databases of one search server. It
 * has a list of databases with add, remove, rename, activate, import and export actions. A
 * settings tab shows the selected database's type, source, status, record count and preview, and a
 * log tab shows the server's warning and error counters and recent messages. Each server operation
 * opens a fresh QUANODORConfigProxy from the stored LoginCredentials and closes it in a finally
 * block, so no connection is kept between calls; most handlers change something on the server and
 * then call UpdateGUI, which reloads the list, chooses the database to display and sets the
 * buttons. The fields m_BlockEvents and m_AlreadyDoingGUIUpdate keep list events and re-entry
 * quiet while the code rewrites the list, and a BackgroundWorker polls import progress for the
 * displayed database through a shared field.
 */
namespace Galtarix.QUANODOR.AdministrationUI
{
    #region Using directives

    using System;
    using System.Security.Cryptography;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Text;
    using System.Windows.Forms;
    using System.ServiceModel;
    using System.ComponentModel;

    using Galtarix.QUANODOR.ConfigInterface;
    using Galtarix.QUANODOR.ClientInterface;
    using Galtarix.QUANODOR.Global;
    using ConnectionHelper = Galtarix.QUANODOR.ConfigInterface.ConnectionHelper;

    #endregion

    #region Public classes

    /// <summary>
    /// User control managing the databases of a server.
    /// </summary>
    public class DatabasePropertiesControl : UserControl
    {
        #region Public delegates

        /// <summary>
        /// Raised just before a handler throws ExceptionTimeOut, which the same handler then
        /// catches without any message, so this event is the only outward sign that a dialog ended
        /// because its credentials were rejected.
        /// </summary>
        public delegate void BadLoginCredentialsHandler(object sender);
        /// <summary>
        /// Carries a server name and a server type as plain strings; RaiseServerNameChangedEvent
        /// passes this control as sender.
        /// </summary>
        public delegate void ServerNameDisplayHandler(object sender, string serverName, string serverType);
        /// <summary>
        /// Receives the active flag of the database whose details are shown;
        /// ManageActivateDeactivateButton raises it each time it sets the Activate/Deactivate
        /// button, whether or not the flag changed.
        /// </summary>
        public delegate void DatabaseIsActiveHandler(bool isActive);
        /// <summary>
        /// The three flags follow the cases of UpdateGUI: (false, false, false) when the list is
        /// empty, (true, true, x) for a multiple selection where x is true when the reference
        /// database is outside Ready and Error, and (true, false, x) for a single selection where x
        /// is the out value of GetDatabaseIsActive.
        /// </summary>
        public delegate void DatabaseIsSelectedHandler(bool selected, bool multiSelected, bool dbNotImported);

        #endregion

        #region Public events

        /// <summary>
        /// Subscribers hear about bad logins from the import-settings, general-settings, rename,
        /// import and export paths; the control itself only swallows the resulting
        /// ExceptionTimeOut.
        /// </summary>
        public event BadLoginCredentialsHandler BadLoginCredentialsAfterTimeOutOccurs;
        public event ServerNameDisplayHandler ServerNameChanged;
        public event DatabaseIsActiveHandler DatabaseIsActiveChanged;
        public event DatabaseIsSelectedHandler DatabaseIsSelectedChanged;

        #endregion

        #region "Private member variables"

        /// <summary>
        /// Null until SetServerinfo gets credentials, and reset to null by InitializeMembers. Most
        /// server calls read its fields without a null check, so SetServerinfo must run before any
        /// button reaches the server; the import-settings path can replace it with credentials
        /// changed inside its dialog.
        /// </summary>
        private LoginCredentials m_LoginCredentials = null; // server information coming from the outsite
        /// <summary>
        /// While true, list_AvailableDBs_ItemActivate skips UpdateGUI. Methods that change the
        /// selection themselves save the value, set it to true and then restore the saved value
        /// rather than false, so a block set by an outer caller survives nested calls. It starts
        /// true from InitializeMembers and is first cleared inside UpdateGUI.
        /// </summary>
        private bool m_BlockEvents = false;   // to prohibit events when data of i.e. drop down boxes are filled

        /// <summary>
        /// Re-entry guard for UpdateGUI; it is cleared again as soon as the server type has been
        /// read, so it only covers the connection phase of that method.
        /// </summary>
        private bool m_AlreadyDoingGUIUpdate; // prevent from recursive call of the UpdateGUI() method

        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.SplitContainer splitContainer1;
        private System.Windows.Forms.GroupBox groupBox_AvailableDatabases;
        private System.Windows.Forms.Button button_Add;
        private System.Windows.Forms.Button button_Remove;
        private System.Windows.Forms.Button button_Import;
        private System.Windows.Forms.Button button_Export;
        private System.Windows.Forms.Button button_Activate;
        private System.Windows.Forms.Button button_Rename;
        private System.Windows.Forms.TabControl tabSettingsAndReport;
        private System.Windows.Forms.TabPage tabDBSettings;
        private System.Windows.Forms.TextBox textBox_DBSource;
        private System.Windows.Forms.Label label_TotalRecords;
        private System.Windows.Forms.Button button_GeneralSettings;
        private System.Windows.Forms.Button button_ImportSettings;
        private System.Windows.Forms.Label labelDBStatus;
        private System.Windows.Forms.Label label_DBSource;
        private System.Windows.Forms.TabPage tabServerLogReport;
        private System.Windows.Forms.GroupBox groupBox_TablePreview;
        private System.Windows.Forms.DataGridView gridTableRecordsPreview;
        private System.Windows.Forms.ProgressBar progressBar_Import;
        private System.Windows.Forms.Button button_CancelImport;
        /// <summary>
        /// Set up for progress reports and cancellation; ManageProgressBarAndImportButton starts it
        /// only when it is not busy, so at most one poll loop runs at a time.
        /// </summary>
        private System.ComponentModel.BackgroundWorker backgroundWorkerImport;
        /// <summary>
        /// Each item's Name is set to its database name, which the keyed lookups Items[name],
        /// Items.ContainsKey and SelectedItems.ContainsKey depend on. The designer sets one-click
        /// activation, so a single click raises ItemActivate.
        /// </summary>
        private System.Windows.Forms.ListView list_AvailableDBs;
        private System.Windows.Forms.ColumnHeader col1;
        private System.Windows.Forms.ToolTip toolTip_Manager;
        private Label txt_Warnings;
        private Label txt_Errors;
        private Label lbl_Warnings;
        private Label lbl_Errors;
        private Label lbl_LogfilePreview;
        private RichTextBox txt_LogfilePreview;
        private Button btn_Clear;
        private Button btn_Refresh;
        private RadioButton rb_Warnings;
        private RadioButton rb_AllMessages;
        /// <summary>
        /// Type icons looked up by key: database.png for relational databases and text.png for text
        /// files.
        /// </summary>
        private ImageList imageListDBType;
        /// <summary>
        /// Written by UpdateGUI with the database it displays and read again by the import worker
        /// on every poll, so the progress bar follows whichever database is currently shown; an
        /// empty value ends the poll loop.
        /// </summary>
        private string m_DatabaseUseAsReferenceForProgressBar;    // because we change the selection, we need to store database name in a
        /// <summary>
        /// Set on item activation to the text of the first selected item; when several items are
        /// selected and this one is among them, UpdateGUI fills the details from it and
        /// ActivateDatabase takes its state as the reference.
        /// </summary>
        private string m_LastDBSelected;                          // variable for know which database is in import process
        private Label label_DatabaseType;
        private Label textBox_ProgressRecords;
        private Label textBox_TotalRecords;
        private Label textBox_DBStatus;
        private Label textBox_DatabaseType;
        /// <summary>
        /// State icons looked up by key name in several methods; ImageList's IndexOfKey gives -1
        /// for a key it does not hold.
        /// </summary>
        internal ImageList imageList_DB_State;

        #endregion

        /// <summary>
        /// Constructor 
        /// </summary>
        public DatabasePropertiesControl()
        {
            // The designer code creates and wires every child control before the member state is
            // reset.
            InitializeComponent();

            // Leaves the credentials null and m_BlockEvents true, so list activation does nothing
            // until SetServerinfo supplies credentials and a first UpdateGUI clears the block.
            InitializeMembers();

            if (this.DatabaseIsSelectedChanged != null)
            {
                this.DatabaseIsSelectedChanged(false, false, false);
            }
        }


        /// <summary>
        /// Return the index of the selected tab.
        /// </summary>
        /// <returns></returns>
        public int GetSelectedTabIndex()
        {
            // Falls back to 0, the settings tab, when the tab control does not exist.
            if (tabSettingsAndReport != null)
            {
                return tabSettingsAndReport.SelectedIndex;
            }

            return 0;
        }

        #region GUI events

        /// <summary>
        /// Add database event handler.
        /// </summary>
        private void button_Add_Click(object sender, EventArgs e)
        {
            // Switches to the settings tab first, so after the add and its UpdateGUI the new
            // database's details are the page on view.
            this.tabSettingsAndReport.SelectedIndex = 0;
            this.AddDatabase();
        }


        /// <summary>
        /// Remove database event handler.
        /// </summary>
        private void button_Remove_Click(object sender, EventArgs e)
        {
            this.RemoveDatabase();
        }


        /// <summary>
        /// As we use the double click, the first event will be the mouse click event.
        /// </summary>
        private void list_AvailableDBs_ItemActivate(object sender, EventArgs e)
        {
            // With one-click activation this runs on each single click; the wait cursor is put
            // back in finally whatever path is taken.
            this.Cursor = Cursors.WaitCursor;
            this.tabSettingsAndReport.SelectedIndex = 0;
            try
            {
                // Skipped while code is rewriting the list, so selection changes made by the
                // control itself do not trigger a full server refresh.
                if (!this.m_BlockEvents)
                {
                    this.UpdateGUI();
                    // Recorded after UpdateGUI, so the refresh just done still used the previous
                    // value to pick the reference database of a multiple selection.
                    this.m_LastDBSelected = this.list_AvailableDBs.SelectedItems.Count > 0 ? this.list_AvailableDBs.SelectedItems[0].Text : string.Empty;
                }
            }
            catch (ExceptionTimeOut)
            {
                // just to avoid the exception in case of a timeout while loging
            }
            catch (Exception exp)
            {
                // Any other failure is shown in a message box instead of leaving the event
                // handler.
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                this.Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Rename buton clickevent handler.
        /// </summary>
        private void button_Rename_Click(object sender, EventArgs e)
        {
            this.RenameDatabase();
        }


        /// <summary>
        /// import settings event Handler
        /// </summary>
        private void button_ImportSettings_Click(object sender, EventArgs e)
        {
            // Opens the settings dialog that matches the selected database's type and refreshes
            // the view when the dialog ends with OK.
            QUANODORConfigProxy quanodorConfig = null;
            eDatabaseType databaseType = eDatabaseType.TextFile;
            string databaseName = string.Empty;
            try
            {
                // Without a selection there is nothing to configure; the user is told and the
                // method returns.
                if (this.list_AvailableDBs.SelectedItems.Count == 0)
                {
                    MessageBox.Show(MainAdministrationDialog_lng.NoDBselected,
                                     MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }

                databaseName = this.list_AvailableDBs.SelectedItems[0].Text;
                if (string.IsNullOrEmpty(databaseName))
                {
                    return;
                }

                // The connection is used only to read the database type; the finally block closes
                // it whichever way the dialog ends.
                quanodorConfig = ConnectionHelper.Connect(this.m_LoginCredentials.ServerName,
                                                       this.m_LoginCredentials.InstanceName,
                                                       this.m_LoginCredentials.ServerPort,
                                                       this.m_LoginCredentials.IsSingleSignOn,
                                                       this.m_LoginCredentials.Domain,
                                                       this.m_LoginCredentials.Username,
                                                       this.m_LoginCredentials.GetPassword(),
                                                       pingWithCredentials: true
                                                    );

                databaseType = quanodorConfig.GetDatabaseType(databaseName);
                // Resets the progress display so an import started from the dialog begins at zero.
                this.progressBar_Import.Value = 0;
                this.textBox_ProgressRecords.Text = string.Empty;

                // Text-file databases get the text-file import dialog; every other type gets the
                // SQL selection dialog.
                if (databaseType == eDatabaseType.TextFile)
                {
                    // start a new import if this database contains not already some settings
                    ImportSettingsTextFileForm importSettings = new ImportSettingsTextFileForm(this.m_LoginCredentials, databaseName);
                    DialogResult result = importSettings.ShowDialog();

                    // The dialog can log in again with other credentials; they are copied back so
                    // later server calls from this control use them.
                    if (importSettings.LoginCredentialsChanged)
                    {
                        importSettings.ctlImportSettings_General1.GetLoginCredentialsInformation(out this.m_LoginCredentials);
                    }

                    // refresh the Management dialog if settings imported
                    if (result == DialogResult.OK)
                    {
                        // On OK the source field shows the file chosen in the dialog; it is then
                        // refreshed again by UpdateGUI below.
                        this.textBox_DBSource.Text = importSettings.SourceFile;
                    }
                    else if (result == DialogResult.Abort) // to occurs, then there were any unknown problem or timeout
                    {
                        // Only an abort caused by bad credentials is reported outward: the event
                        // fires, then ExceptionTimeOut jumps to the silent catch and UpdateGUI is
                        // skipped. Other aborts and a cancel simply return.
                        if (importSettings.ExitBecauseOfBadLoginCredential)
                        {
                            this.RaiseBadLoginCredentialsAfterTimeOutEvent();
                            throw new ExceptionTimeOut();
                        }
                        return;
                    }
                    else
                    {
                        return;
                    }

                    // Reached only after OK, because every other dialog result returns or throws
                    // above.
                    this.UpdateGUI();
                }
                else
                {
                    // actually we support only RelationalDatabase
                    RelationalDatabase.SqlSelectionForm ssForm = new RelationalDatabase.SqlSelectionForm(this.m_LoginCredentials, databaseName);
                    DialogResult result = ssForm.ShowDialog();

                    if (ssForm.LoginCredentialsChanged)
                    {
                        // Same credential hand-back as for text files, read from the SQL form's
                        // settings control.
                        ssForm.importSettingsControl.GetLoginCredentialsInformation(out this.m_LoginCredentials);
                    }

                    // refresh the Management dialog if settings imported
                    if (result == DialogResult.OK)
                    {
                        // Connection string
                        this.textBox_DBSource.Text = ssForm.ConnectionInformation;

                        // On OK the source field shows the connection information chosen in the
                        // form before the full refresh.
                        this.UpdateGUI();
                    }
                    else if (result == DialogResult.Abort) // to occurs, then there were any unknown problem or timeout
                    {
                        // Same bad-login handling as the text-file branch: event, then a silent
                        // ExceptionTimeOut.
                        if (ssForm.ExitBecauseOfBadLoginCredential)
                        {
                            this.RaiseBadLoginCredentialsAfterTimeOutEvent();
                            throw new ExceptionTimeOut();
                        }
                        return;
                    }
                    else
                    {
                        return;
                    }
                }
            }
            catch (ExceptionTimeOut)
            {
                // just to avoid the exception in case of a timeout while loging
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                // The proxy is null when the failure happened before or inside Connect.
                if (quanodorConfig != null)
                {
                    quanodorConfig.CloseProxy();
                }
            }
        }



        /// <summary>
        /// General settings event Handler
        /// </summary>
        private void button_GeneralSettings_Click(object sender, EventArgs e)
        {
            // Opens the general settings of the single selected database; only OK refreshes the
            // view.
            string databaseName = string.Empty;

            //  ensure that something is selected in list_AvailableDBs
            //==========================================
            if (this.list_AvailableDBs.SelectedItems.Count == 0)
            {
                MessageBox.Show(MainAdministrationDialog_lng.NoDBselected,
                                 MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            databaseName = this.list_AvailableDBs.SelectedItems[0].Text;
            if (string.IsNullOrEmpty(databaseName))
            {
                return;
            }

            try
            {
                // The form may already carry Abort or Cancel after construction, in which case it
                // is never shown and nothing else happens.
                GeneralSettingsForm settingsFormular = new GeneralSettingsForm(this.m_LoginCredentials, databaseName);
                if (settingsFormular != null &&
                    settingsFormular.DialogResult != DialogResult.Abort &&
                    settingsFormular.DialogResult != DialogResult.Cancel)
                {
                    DialogResult result = settingsFormular.ShowDialog();
                    // OK refreshes the view; Abort with the form's bad-login flag raises the event
                    // and exits through ExceptionTimeOut; any other result leaves the view as it
                    // is.
                    if (result == DialogResult.OK)
                    {
                        this.UpdateGUI();
                    }
                    else if (result == DialogResult.Abort &&
                             settingsFormular.m_ExitBecauseOfBadLogincredential)
                    {
                        // to occurs, then there were any unknown problem or timeout
                        this.RaiseBadLoginCredentialsAfterTimeOutEvent();
                        throw new ExceptionTimeOut();
                    }
                }
            }
            catch (ExceptionTimeOut)
            {
                // just to avoid the exception in case of a timeout while loging
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }


        /// <summary>
        /// Activate and Deactivate Database event Handler
        /// </summary>
        private void button_Activate_Click(object sender, EventArgs e)
        {
            this.ActivateDatabase();
        }



        /// <summary>
        /// Export the database onto the PC
        /// </summary>
        private void button_Export_Click(object sender, EventArgs e)
        {
            this.ExportDatabase();
        }


        /// <summary>
        /// Import the database from a LAN folder
        /// </summary>
        private void button_Import_Click(object sender, EventArgs e)
        {
            this.ImportExportedDatabase();
        }

        /// <summary>
        /// Get help key event handler.
        /// </summary>
        private void splitContainer1_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
            try
            {
                // Only F1 is handled; every other key passes through.
                if (e.KeyCode == Keys.F1)
                {
                    // The settings tab (index 0) and any other tab open different help pages,
                    // chosen by the numeric id passed to ShowWebHelp together with the control's
                    // text.
                    if (this.tabSettingsAndReport.SelectedIndex == 0)
                    {
                        Galtarix.QUANODOR.AdministrationUI.HelpAccessor.ShowWebHelp(7000, this.Text);
                    }
                    else
                    {
                        Galtarix.QUANODOR.AdministrationUI.HelpAccessor.ShowWebHelp(7050, this.Text);
                    }
                }
            }
            catch (Exception exp)
            {
                System.Windows.Forms.MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Asks the server to cancel the import of a selected database and refreshes; UpdateGUI
        /// hides the progress controls if the status is no longer Importing.
        /// </summary>
        private void button_CancelImport_Click(object sender, EventArgs e)
        {
            List<string> list = this.GetListSelectedDBsName();
            string databaseToCancelImport = string.Empty;
            // GetListSelectedDBsName returns null rather than an empty list when nothing is
            // selected, so this check is the empty-selection case.
            if (list == null)
            {
                return;
            }

            // With several databases selected only the first in selection order is cancelled.
            databaseToCancelImport = list[0];

            QUANODORConfigProxy quanodorConfig = null;
            try
            {
                quanodorConfig = ConnectionHelper.Connect(this.m_LoginCredentials.ServerName,
                                                       this.m_LoginCredentials.InstanceName,
                                                       this.m_LoginCredentials.ServerPort,
                                                       this.m_LoginCredentials.IsSingleSignOn,
                                                       this.m_LoginCredentials.Domain,
                                                       this.m_LoginCredentials.Username,
                                                       this.m_LoginCredentials.GetPassword(),
                                                       pingWithCredentials: true
                                                    );

                quanodorConfig.CancelImport(databaseToCancelImport);
                this.UpdateGUI();
            }
            catch (ExceptionTimeOut)
            {
                // just to avoid the exception in case of a timeout while loging
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                if (quanodorConfig != null)
                {
                    quanodorConfig.CloseProxy();
                }

            }
        }

        #endregion

        /// <summary>
        /// Shows the add dialog and, on OK, creates the database on the server and selects it.
        /// </summary>
        internal void AddDatabase()
        {
            string databaseName = string.Empty;
            eDatabaseType databaseType = eDatabaseType.TextFile;

            try
            {
                //  first get the all db's in a list for add dialog box
                List<Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon> ListDBsStateToDisplay;
                List<eDatabaseType> ListDBsTypeToDisplay;
                // The current server list is fetched first and only the names are handed to the
                // add dialog; a failure here shows a message and yields null for the dialog.
                List<string> ListDBsTmp = this.GetListDBsFromServer(out ListDBsStateToDisplay , out ListDBsTypeToDisplay);

                AddNewDBDialog dlg = new AddNewDBDialog(ListDBsTmp);
                DialogResult dlgResult = dlg.ShowDialog();
                // Cancelling the dialog changes nothing on the server or in the list.
                if (dlgResult == DialogResult.OK)
                {
                    databaseName = dlg.DatabaseName;
                    databaseType = dlg.DatabaseType;
                    // AddNewDatabase has no catch of its own, so its errors land in the handlers
                    // below.
                    this.AddNewDatabase(databaseName, databaseType);
                }
            }
            catch (ExceptionTimeOut)
            {
                // just to avoid the exception in case of a timeout while loging
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }


        /// <summary>
        /// Removes every selected database that is not active, after one confirmation, then picks
        /// an item to select and refreshes.
        /// </summary>
        internal void RemoveDatabase()
        {
            string databaseName = string.Empty;
            int selected_IndexOfLastDB = 0;
            // Saved so the selection change below can restore the caller's block state.
            bool blockEvents_Save = this.m_BlockEvents;

            List<string> listDatabaseNamesSelected = GetListSelectedDBsName();
            if (listDatabaseNamesSelected == null)
            {
                return;
            }

            // Finds the list index of the first selected database in list order; it decides what
            // gets selected after the removal.
            for (int i = 0; i < this.list_AvailableDBs.Items.Count; i++)
            {
                if (listDatabaseNamesSelected.Contains(this.list_AvailableDBs.Items[i].Text))
                {
                    selected_IndexOfLastDB = i;
                    break;
                }
            }

            QUANODORConfigProxy quanodorConfig = null;
            try
            {
                quanodorConfig = ConnectionHelper.Connect(this.m_LoginCredentials.ServerName,
                                                       this.m_LoginCredentials.InstanceName,
                                                       this.m_LoginCredentials.ServerPort,
                                                       this.m_LoginCredentials.IsSingleSignOn,
                                                       this.m_LoginCredentials.Domain,
                                                       this.m_LoginCredentials.Username,
                                                       this.m_LoginCredentials.GetPassword(),
                                                       pingWithCredentials: true
                                                    );

                // Starts as Cancel and only No stops the method, so Yes continues with the
                // removal.
                DialogResult result = DialogResult.Cancel;
                // Several selected databases get a generic confirmation; a single one gets a
                // message naming it.
                if (listDatabaseNamesSelected.Count > 1)
                {
                    result = MessageBox.Show(MainAdministrationDialog_lng.MsgConfirmationDelete1,
                                        MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                }
                else
                {
                    if (this.list_AvailableDBs.SelectedItems.Count == 0)
                    {
                        return;
                    }

                    string nameDBsStr = this.list_AvailableDBs.SelectedItems[0].Text;
                    result = MessageBox.Show(string.Format(MainAdministrationDialog_lng.MsgConfirmationDelete, nameDBsStr),
                                             MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                }

                if (result == DialogResult.No)
                {
                    //  do nothing , the user doesn't want to delete something
                    return;
                }

                // Databases are handled one by one on the same connection; active ones are kept
                // with a notice.
                for (int i = 0; i < listDatabaseNamesSelected.Count; i++)
                {
                    databaseName = listDatabaseNamesSelected[i];

                    bool activeDatabase = false;
                    // If reading the properties throws, the exception is dropped and
                    // activeDatabase stays false, so removal is still attempted.
                    try
                    {
                        DatabaseProperties databasePropertiesDummy = quanodorConfig.GetDatabaseProperties(databaseName);

                        if (databasePropertiesDummy.DatabaseIsActive)
                        {
                            MessageBox.Show(string.Format(MainAdministrationDialog_lng.DatabaseIsActiveForDeleting, databaseName),
                                            MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Information);

                            // Each kept active database moves the later selection one item further
                            // down the list.
                            selected_IndexOfLastDB++;
                        }

                        activeDatabase = databasePropertiesDummy.DatabaseIsActive;
                    }
                    catch
                    {
                    }

                    // RemoveDatabase is called only for databases not found active.
                    if (!activeDatabase)
                    {
                        quanodorConfig.RemoveDatabase(databaseName);
                    }
                }

                // update listview
                if (this.list_AvailableDBs.Items.Count > 0)
                {
                    // The list has not been reloaded yet, so the index refers to the old items.
                    // Example: list A, B, C with B (index 1) selected; if B is removed, index 0
                    // (A) gets selected; if B was active and kept, the index becomes 2 and index 1
                    // (B) is selected again. The k kept databases all lie at or after the first
                    // selected index i, so i + k - 1 stays inside the old list. UpdateGUI then
                    // reloads from the server and restores that selection by name, or the first
                    // item if the name is gone.
                    this.m_BlockEvents = true;
                    this.list_AvailableDBs.SelectedItems.Clear();
                    // we have deleted the last DB, so we need to select a new one to maintain an DB exist on the current server
                    this.list_AvailableDBs.Items[Math.Max(0, selected_IndexOfLastDB - 1)].Selected = true;
                    this.m_BlockEvents = blockEvents_Save;
                }

                // Update GUI
                this.UpdateGUI();
            }
            catch (ExceptionTimeOut)
            {
                // just to avoid the exception in case of a timeout while loging
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                if (quanodorConfig != null)
                {
                    quanodorConfig.CloseProxy();
                }
            }
        }
        
        /// <summary>
        /// Renames the first selected database through a dialog, unless it is active.
        /// </summary>
        internal void RenameDatabase()
        {
            string databaseNameOld = string.Empty;
            string databaseNameNew = string.Empty;

            // Only the first selected database is considered; with nothing selected the name stays
            // empty and the method returns.
            if (this.list_AvailableDBs.SelectedIndices.Count > 0)
            {
                int SelectedIndexOfDBs = this.list_AvailableDBs.SelectedIndices[0];
                databaseNameOld = this.list_AvailableDBs.SelectedItems[0].Text;
            }

            if (string.IsNullOrEmpty(databaseNameOld))
            {
                return;
            }

            QUANODORConfigProxy quanodorConfig = null;
            try
            {
                quanodorConfig = ConnectionHelper.Connect(this.m_LoginCredentials.ServerName,
                                                       this.m_LoginCredentials.InstanceName,
                                                       this.m_LoginCredentials.ServerPort,
                                                       this.m_LoginCredentials.IsSingleSignOn,
                                                       this.m_LoginCredentials.Domain,
                                                       this.m_LoginCredentials.Username,
                                                       this.m_LoginCredentials.GetPassword(),
                                                       pingWithCredentials: true
                                                    );

                bool activeDatabase = false;
                // As in removal, a failed properties read is dropped and counts as inactive.
                try
                {
                    DatabaseProperties databasePropertiesDummy = quanodorConfig.GetDatabaseProperties(databaseNameOld);
                    // Active databases are not renamed; the user is told and no dialog opens.
                    if (databasePropertiesDummy.DatabaseIsActive)
                    {
                        MessageBox.Show(MainAdministrationDialog_lng.DatabaseIsActiveForRenaming,
                                        MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }

                    activeDatabase = databasePropertiesDummy.DatabaseIsActive;
                }
                catch
                {
                }

                if (!activeDatabase)
                {
                    RenameDBDialog dlg = new RenameDBDialog(databaseNameOld, this.m_LoginCredentials);
                    // The dialog may set Abort while being constructed; it is then not shown and
                    // that Abort goes through the bad-login check below.
                    DialogResult result = dlg.DialogResult;
                    if (dlg.DialogResult != DialogResult.Abort)
                    {
                        result = dlg.ShowDialog();
                    }

                    bool blockEvents_Save = this.m_BlockEvents;

                    if (result == DialogResult.OK)
                    {
                        databaseNameNew = dlg.DatabaseName;

                        // update listview
                        this.m_BlockEvents = true;
                        // Reloads the list without a nested UpdateGUI, selects the new name by key
                        // and then runs one full refresh; the block keeps list events quiet
                        // meanwhile.
                        this.ActualizeDBsListFromServer(bUpdateAllGuiAtTheEnd: false);
                        this.list_AvailableDBs.SelectedItems.Clear();
                        // Items[databaseNameNew] works because the reload gives each item a Name
                        // equal to its database name.
                        this.list_AvailableDBs.Items[databaseNameNew].Selected = true;
                        this.m_BlockEvents = blockEvents_Save;

                        this.UpdateGUI();
                    }
                    else if (result == DialogResult.Abort &&
                             dlg.m_ExitBecauseOfBadLoginCredential)
                    {
                        // to occurs, then there were any unknown problem or timeout
                        this.RaiseBadLoginCredentialsAfterTimeOutEvent();
                        throw new ExceptionTimeOut();
                    }
                }
            }
            catch (ExceptionTimeOut)
            {
                // just to avoid the exception in case of a timeout while loging
            }
            catch (Exception exp)
            {
                // Any other failure clears the stored credentials and sets m_BlockEvents, so
                // UpdateGUI and list activation do nothing until SetServerinfo supplies
                // credentials again.
                this.InitializeMembers();
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                if (quanodorConfig != null)
                {
                    quanodorConfig.CloseProxy();
                }
            }
        }

        /// <summary>
        /// Toggles activation for the whole selection in one direction, decided by a single
        /// reference database.
        /// </summary>
        internal void ActivateDatabase()
        {
            List<string> listDatabaseNamesSelected = GetListSelectedDBsName();
            if (listDatabaseNamesSelected == null)
            {
                return;
            }

            QUANODORConfigProxy quanodorConfig = null;
            try
            {
                quanodorConfig = ConnectionHelper.Connect(this.m_LoginCredentials.ServerName,
                                                       this.m_LoginCredentials.InstanceName,
                                                       this.m_LoginCredentials.ServerPort,
                                                       this.m_LoginCredentials.IsSingleSignOn,
                                                       this.m_LoginCredentials.Domain,
                                                       this.m_LoginCredentials.Username,
                                                       this.m_LoginCredentials.GetPassword(),
                                                       pingWithCredentials: true
                                                    );

                bool wantActivateIt = false;
                // The reference is the last activated item if it is in the selection, otherwise
                // the first selected one.
                string databaseName = listDatabaseNamesSelected[0];

                if (listDatabaseNamesSelected.Contains(this.m_LastDBSelected))
                {
                    databaseName = this.m_LastDBSelected;
                }

                bool databaseIsActive = Galtarix.QUANODOR.AdministrationUI.Utilities.GetDatabaseIsActive(quanodorConfig, databaseName, out wantActivateIt);
                // The target state is the opposite of the reference's state. Example: A active and
                // B inactive selected with A as reference gives false, so A is deactivated and B,
                // already inactive, is left alone.
                bool wantActivateThisDB = !databaseIsActive;

                //  activate or deactivate as requested
                for (int i = 0; i < listDatabaseNamesSelected.Count; i++)
                {
                    string databaseNameForActivationDeactivation = listDatabaseNamesSelected[i];
                    eDatabaseConfigurationStatus DBstatusForActivationDeactivation = quanodorConfig.GetDatabaseStatus(databaseNameForActivationDeactivation);
                    // Databases in any status other than Ready or Error, such as Importing or
                    // Created, are skipped.
                    if (DBstatusForActivationDeactivation == eDatabaseConfigurationStatus.Ready ||
                        DBstatusForActivationDeactivation == eDatabaseConfigurationStatus.Error)
                    {
                        bool thisDatabaseIsActive = Galtarix.QUANODOR.AdministrationUI.Utilities.GetDatabaseIsActive(quanodorConfig, databaseNameForActivationDeactivation, out wantActivateIt);
                        // Only databases whose state differs from the target are sent a change, so
                        // a mixed selection ends up uniform.
                        if (thisDatabaseIsActive != wantActivateThisDB)
                        {
                            quanodorConfig.DatabaseIsActive(databaseNameForActivationDeactivation, wantActivateThisDB);
                        }
                    }
                }

                this.UpdateGUI();
            }
            catch (ExceptionTimeOut)
            {
                // just to avoid the exception in case of a timeout while loging
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                if (quanodorConfig != null)
                {
                    quanodorConfig.CloseProxy();
                }
            }
        }


        internal void ImportExportedDatabase()
        {
            try
            {
                DatabaseImportDialog exportDialog = new DatabaseImportDialog(this.m_LoginCredentials);
                // OK refreshes the view; an abort from bad credentials raises the event and is
                // swallowed below; any other result does nothing.
                DialogResult result = exportDialog.ShowDialog();
                if (result == DialogResult.OK)
                {
                    this.UpdateGUI();
                }
                else if (result == DialogResult.Abort)
                {
                    // to occurs, then there were any unknown problem or timeout
                    if (exportDialog.ExitBecauseOfBadLoginCredential)
                    {
                        this.RaiseBadLoginCredentialsAfterTimeOutEvent();
                        throw new ExceptionTimeOut();
                    }
                }
            }
            catch (ExceptionTimeOut)
            {
                // just to avoid the exception in case of a timeout while loging
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        internal void ExportDatabase()
        {
            try
            {
                // Receives the selected names, or null when nothing is selected; the same result
                // handling as the import path follows.
                DatabaseExportDialog exportDialog = new DatabaseExportDialog(this.m_LoginCredentials, this.GetListSelectedDBsName());
                DialogResult result = exportDialog.ShowDialog();
                if (result == DialogResult.OK)
                {
                    this.UpdateGUI();
                }
                else if (result == DialogResult.Abort)
                {
                    // to occurs, then there were any unknown problem or timeout
                    if (exportDialog.ExitBecauseOfBadLoginCredential)
                    {
                        this.RaiseBadLoginCredentialsAfterTimeOutEvent();
                        throw new ExceptionTimeOut();
                    }
                }
            }
            catch (ExceptionTimeOut)
            {
                // just to avoid the exception in case of a timeout while loging
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }



        /// <summary>
        /// Trigger the "BadLoginCredentialsAfterTimeOutOccurs" event
        /// </summary>
        private void RaiseBadLoginCredentialsAfterTimeOutEvent()
        {
            if (this.BadLoginCredentialsAfterTimeOutOccurs != null)
            {
                this.BadLoginCredentialsAfterTimeOutOccurs(this);
            }
        }

        /// <summary>
        /// Trigger the "ServerNameChanged" event
        /// </summary>
        private void RaiseServerNameChangedEvent(string serverName, string serverType)
        {
            if (this.ServerNameChanged != null)
            {
                this.ServerNameChanged(this, serverName, serverType);
            }
        }


        /// <summary>
        /// Stores a new LoginCredentials built from the argument rather than the caller's instance;
        /// null clears it, after which UpdateGUI returns at once.
        /// </summary>
        public void SetServerinfo(LoginCredentials oLoginCredentials)
        {
            if (oLoginCredentials != null)
            {
                this.m_LoginCredentials = new LoginCredentials(oLoginCredentials);
            }
            else
            {
                this.m_LoginCredentials = null;
            }
        }

        /// <summary>
        /// Hands out a new LoginCredentials built from the stored one, so the caller does not get
        /// the control's own instance.
        /// </summary>
        public void GetServerinfo(out LoginCredentials oLoginCredentials)
        {
            oLoginCredentials = new LoginCredentials(this.m_LoginCredentials);
        }

        /// <summary>
        /// Brings the control back to its start state: no credentials, list events blocked, no
        /// update running and no remembered database names; called by the constructor and after a
        /// failed rename.
        /// </summary>
        private void InitializeMembers()
        {
            this.m_LoginCredentials = null;
            this.m_BlockEvents = true;
            this.m_AlreadyDoingGUIUpdate = false;
            this.m_DatabaseUseAsReferenceForProgressBar = string.Empty;
            this.m_LastDBSelected = string.Empty;
        }


        /// <summary>
        /// Update the property manager dialog GUI.
        /// </summary>
        internal void UpdateGUI()
        {
            // Steps: connect and read the server type, enable the panels, reload the list, choose
            // the tab, then either reset everything for an empty list, hand a multiple selection
            // to ManageGuiForMultiSelection, or fill the details of one database. Once the
            // connection has succeeded, the proxy opened here stays open through these steps and
            // is closed on each return path.
            eInstanceType serverType = eInstanceType.StandaloneServer;
            // Stays true unless the server is a load balancer with no node that is its own master.
            bool adminAllowedToChangeSettings = true;

            // Without credentials there is nothing to show, and the control keeps its current
            // display.
            if (this.m_LoginCredentials == null)
            {
                return;
            }

            //  for the moment, one UpdateGUI is enough
            //  afterwards, we will manage the refreshing delicately
            if (this.m_AlreadyDoingGUIUpdate)
            {
                return;
            }

            // to prevent multiple GUI updates
            this.m_AlreadyDoingGUIUpdate = true;
            this.m_BlockEvents = true;

            QUANODORConfigProxy quanodorConfig = null;

            // With an empty server name no connection is made and quanodorConfig stays null; the
            // list is then cleared below, so the empty-list branch returns before the proxy is
            // needed.
            if (!String.IsNullOrEmpty(this.m_LoginCredentials.ServerName))
            {
                try
                {
                    quanodorConfig = ConnectionHelper.Connect(this.m_LoginCredentials.ServerName,
                                                           this.m_LoginCredentials.InstanceName,
                                                           this.m_LoginCredentials.ServerPort,
                                                           this.m_LoginCredentials.IsSingleSignOn,
                                                           this.m_LoginCredentials.Domain,
                                                           this.m_LoginCredentials.Username,
                                                           this.m_LoginCredentials.GetPassword(),
                                                           pingWithCredentials: true
                                                        );

                    serverType = quanodorConfig.GetSearchServerType();


                    //  we do not want to lock the GUI if the server is a master of Cluster
                    //  Thus, if "serverType == Cluster" , we have to get the list of nodes
                    //  if we are the master => normal behaviour
                    //  else we are a slave => lock the GUI
                    if (serverType == eInstanceType.LoadBalancer)
                    {
                        // A load balancer starts as read-only and is made editable only if some
                        // node's identifier equals its master identifier. Example: two nodes both
                        // reporting node 2 as master match at node 2, so editing is allowed; an
                        // empty node list keeps it read-only.
                        adminAllowedToChangeSettings = false;
                        List<ClusterNode> clusterList = quanodorConfig.GetClusterNodes();
                        if (clusterList.Count > 0)
                        {
                            for (int i = 0; i < clusterList.Count; i++)
                            {
                                if (clusterList[i].NodeIdentifier == clusterList[i].MasterIdentifier)
                                {
                                    adminAllowedToChangeSettings = true;
                                    break;
                                }
                            }
                        }
                    }
                }
                catch (Exception exp)
                {
                    // A failure here closes the proxy, shows the message and clears both flags;
                    // nothing else on screen is changed.
                    if (quanodorConfig != null)
                    {
                        quanodorConfig.CloseProxy();
                    }

                    MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    this.m_AlreadyDoingGUIUpdate = false;
                    this.m_BlockEvents = false;
                    return;
                }
            }

            // Both flags are lifted here, before the rest of the refresh; the list reload below
            // sets and restores its own block.
            this.m_BlockEvents = false;
            this.m_AlreadyDoingGUIUpdate = false;

            this.button_CancelImport.Visible = false;
            this.progressBar_Import.Visible = false;
            this.textBox_ProgressRecords.Visible = false;

            // Without a server or user name the panels are disabled and every detail field is
            // blanked.
            if (string.IsNullOrEmpty(this.m_LoginCredentials.ServerName) ||
                string.IsNullOrEmpty(this.m_LoginCredentials.Username))
            {
                this.tabDBSettings.Enabled = false;
                this.groupBox_AvailableDatabases.Enabled = false;

                this.list_AvailableDBs.Enabled = false;
                this.list_AvailableDBs.Items.Clear();
                this.textBox_DBSource.Text = string.Empty;
                this.textBox_DatabaseType.Text = string.Empty;
                this.textBox_DBStatus.Text = string.Empty;
                this.textBox_TotalRecords.Text = string.Empty;
                this.textBox_ProgressRecords.Visible = false;
                this.progressBar_Import.Visible = false;
                this.button_CancelImport.Visible = false;
            }
            else
            {
                // Only standalone servers and load balancers allow editing; for any other server
                // type the settings tab and the list group are disabled and the log tab is
                // selected below.
                this.tabDBSettings.Enabled = IsStandaloneOrLoadBalancer(serverType);
                this.groupBox_AvailableDatabases.Enabled = IsStandaloneOrLoadBalancer(serverType);
                this.list_AvailableDBs.Enabled = true;
            }

            //  only get the list of DBs if the server exists
            //==================================================
            if (!String.IsNullOrEmpty(this.m_LoginCredentials.ServerName))
            {
                // Reloads the list while keeping the selected names; false stops the reload from
                // calling UpdateGUI again.
                this.ActualizeDBsListFromServer(bUpdateAllGuiAtTheEnd: false);
            }

            // Standalone servers and load balancers open on the settings tab, every other type on
            // the log tab.
            if (IsStandaloneOrLoadBalancer(serverType))
            {
                this.tabSettingsAndReport.SelectTab(0);
            }
            else
            {
                this.tabSettingsAndReport.SelectTab(1);
            }

            //  let's display the buttons according to the status of the selected DB
            //========================================================================
            // if there is no DB, we disable the activate button and the rename button
            if (this.list_AvailableDBs.Items == null ||
                this.list_AvailableDBs.Items.Count == 0)
            {
                // Empty list: only Add and Import stay usable, and only when editing is allowed;
                // details, preview and progress controls are cleared, the proxy is closed and
                // listeners are told nothing is selected.
                this.button_Add.Enabled = IsStandaloneOrLoadBalancer(serverType) && adminAllowedToChangeSettings;
                this.button_Remove.Enabled = false;
                this.button_Rename.Enabled = false;
                this.button_Activate.Enabled = false;
                this.button_Export.Enabled = false;
                this.button_Import.Enabled = IsStandaloneOrLoadBalancer(serverType) && adminAllowedToChangeSettings;
                this.button_GeneralSettings.Enabled = false;
                this.button_ImportSettings.Enabled = false;  // empty the text boxes
                this.textBox_DBStatus.Text = string.Empty;
                this.textBox_DBSource.Text = string.Empty;
                this.textBox_DatabaseType.Text = string.Empty;
                this.textBox_TotalRecords.Text = string.Empty;
                this.gridTableRecordsPreview.Columns.Clear();
                this.button_CancelImport.Visible = false;
                this.progressBar_Import.Visible = false;
                this.textBox_ProgressRecords.Visible = false;

                this.button_Add.Focus();

                if (quanodorConfig != null)
                {
                    quanodorConfig.CloseProxy();
                }

                if (this.DatabaseIsSelectedChanged != null)
                {
                    this.DatabaseIsSelectedChanged(false, false, false);
                }

                this.Update();
                this.m_BlockEvents = false;
                this.m_AlreadyDoingGUIUpdate = false;
                return;
            }

            string databaseUsedToFillControl = string.Empty;
            this.tabDBSettings.Enabled = IsStandaloneOrLoadBalancer(serverType);

            //  if there is no selection, select the first one
            if (this.list_AvailableDBs.SelectedItems.Count <= 0)
            {
                // With items present but none selected, the first item is selected so there is
                // always a database to show.
                this.list_AvailableDBs.Items[0].Selected = true;
            }

            // get DB in use
            if (!string.IsNullOrEmpty(this.m_LastDBSelected) &&
                this.list_AvailableDBs.SelectedItems.Count > 1 &&
                this.list_AvailableDBs.SelectedItems.ContainsKey(this.m_LastDBSelected))
            {
                // Example: A, B and C selected with B the last activated item fills the details
                // from B; with a single selection, or when the last activated item is not
                // selected, the first selected item is used.
                databaseUsedToFillControl = this.m_LastDBSelected;
            }
            else
            {
                databaseUsedToFillControl = this.list_AvailableDBs.SelectedItems[0].Text;
            }

            // Published for the import worker, which polls whichever database this field names.
            this.m_DatabaseUseAsReferenceForProgressBar = databaseUsedToFillControl;
            DatabaseProperties databaseProperties = null;
            eDatabaseConfigurationStatus DB_Status;
            List<List<string>> lines = null;
            List<string> captions = null;
            List<bool> columnMask = null;
            bool firstLineContainsCaption = false;
            string databaseSource = string.Empty;
            long lNumberOfRecords = 0;
            bool DBIsActive = false;
            bool DBIsActive_Description = false;
            eDatabaseType databaseType = eDatabaseType.TextFile;
            string DBConnectionString = string.Empty;
            bool uploadedDB = false;

            try
            {
                // Properties are read only in Ready or Error; in other states databaseProperties
                // stays null, which ManageProgressBarAndImportButton tolerates because it
                // dereferences it only in those two states.
                DB_Status = quanodorConfig.GetDatabaseStatus(databaseUsedToFillControl);
                // If database is in Ready or in Error, lets display properties.
                if (DB_Status == eDatabaseConfigurationStatus.Ready ||
                    DB_Status == eDatabaseConfigurationStatus.Error)
                {
                    //  get properties of this database
                    databaseProperties = quanodorConfig.GetDatabaseProperties(databaseUsedToFillControl);

                    // The preview is only requested when the settings are complete; otherwise
                    // lines stays null when handed to FillPreviewRecordsTable.
                    if (databaseProperties.SettingsComplete)
                    {
                        // get Preview records
                        try
                        {
                                 // Asks for 20 lines from the original source; any failure falls
                                 // back to GetFirstLines with the same count and properties.
                                 lines = quanodorConfig.GetOriginalFirstLines(databaseUsedToFillControl, 20, databaseProperties);
                        }
                        catch
                        {
                            // manage old settings
                            lines = quanodorConfig.GetFirstLines(databaseUsedToFillControl, 20, databaseProperties);
                        }

                    }
                    captions = databaseProperties.ColumnInformation.ColumnTitle;
                    columnMask = databaseProperties.ColumnInformation.ColumnMask;
                    databaseSource = databaseProperties.DatabaseSource;
                    firstLineContainsCaption = databaseProperties.FirstLineContainsCaption;
                    uploadedDB = databaseProperties.UseUploadedFile;
                    // Databases in Error get no record count: lNumberOfRecords stays 0 and the
                    // total is blanked at the end of the method.
                    if (DB_Status != eDatabaseConfigurationStatus.Error)
                    {
                        lNumberOfRecords = databaseProperties.NumberOfRecords;
                    }
                }

                // The type decides below which description and source are shown; the active flag
                // read next also yields the out value that is passed on as the not-imported flag.
                databaseType = quanodorConfig.GetDatabaseType(databaseUsedToFillControl);

                // returns true, if the database is active
                DBIsActive = Galtarix.QUANODOR.AdministrationUI.Utilities.GetDatabaseIsActive(quanodorConfig, databaseUsedToFillControl, out DBIsActive_Description);

                if (databaseProperties != null &&
                    databaseProperties.RelationalDatabaseSettings != null)
                {
                    // Relational databases show their settings rendered as text in the source
                    // field.
                    DBConnectionString = databaseProperties.RelationalDatabaseSettings.ToString();
                }
            }
            catch (Exception exp)
            {
                // On failure the detail fields keep their previous values; the flags are cleared
                // and the finally block closes the proxy.
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                this.m_BlockEvents = false;
                this.m_AlreadyDoingGUIUpdate = false;
                return;
            }
            finally
            {
                if (quanodorConfig != null)
                {
                    quanodorConfig.CloseProxy();
                }
            }

            //  some tests to have specific behaviours for multiple selections
            if (this.list_AvailableDBs.SelectedItems.Count > 1)
            {
                // Several selected items show no details; only the activation button follows the
                // reference database.
                this.ManageGuiForMultiSelection(DBIsActive, DB_Status);
                this.m_BlockEvents = false;
                this.m_AlreadyDoingGUIUpdate = false;
                return;
            }


            //  update GUI
            //================================================================
            if (databaseType == eDatabaseType.TextFile)
            {
                // Text files show whether they use an uploaded file or a network path, relational
                // databases the connection text built above; any other type leaves both fields as
                // they were.
                if (uploadedDB)
                {
                    this.textBox_DatabaseType.Text = MainAdministrationDialog_lng.TextFileDatabaseUpload;
                }
                else
                {
                    this.textBox_DatabaseType.Text = MainAdministrationDialog_lng.TextFileDatabaseUNC;
                }

                this.textBox_DBSource.Text = databaseSource;
            }
            else if (databaseType == eDatabaseType.RelationalDBServer)
            {
                this.textBox_DatabaseType.Text = MainAdministrationDialog_lng.RelationalDatabase;
                this.textBox_DBSource.Text = DBConnectionString;
            }

            // Add, Remove, Import and Import Settings depend on the server type and the cluster
            // master check; the value set for Import Settings here is replaced by
            // ManageProgressBarAndImportButton, which sets it from the import status alone.
            this.button_Add.Enabled = IsStandaloneOrLoadBalancer(serverType) && adminAllowedToChangeSettings;
            this.button_Remove.Enabled = IsStandaloneOrLoadBalancer(serverType) && adminAllowedToChangeSettings;
            this.button_Import.Enabled = IsStandaloneOrLoadBalancer(serverType) && adminAllowedToChangeSettings;
            this.button_ImportSettings.Enabled = IsStandaloneOrLoadBalancer(serverType) && adminAllowedToChangeSettings;

            // The out value of GetDatabaseIsActive goes in as the not-imported flag, which can
            // disable Activate for an inactive database.
            this.ManageActivateDeactivateButton(DBIsActive, DBIsActive_Description);

            this.ManageImportExportDatabaseButtons(DB_Status);
            this.ManageProgressBarAndImportButton(databaseUsedToFillControl, DB_Status, databaseProperties);

            this.ManageDisplay_buttonGeneralSettings(DB_Status);
            this.ManageDisplay_buttonRename(DB_Status);

            // The grid is passed by ref together with the captions, column mask and the 20-line
            // preview requested above.
            Galtarix.QUANODOR.AdministrationUI.Utilities.FillPreviewRecordsTable(ref captions, ref columnMask, ref lines, ref this.gridTableRecordsPreview, firstLineContainsCaption);

            this.textBox_DBStatus.Text = this.ConvertDatabaseStatusToText(DB_Status);

            // Last word on the total: 0 (an Error status or no records) shows blank, overriding
            // what ManageProgressBarAndImportButton wrote. Example: Ready with 1500 records shows
            // 1500; Error shows nothing.
            if (lNumberOfRecords != 0)
            {
                this.textBox_TotalRecords.Text = lNumberOfRecords.ToString();
            }
            else
            {
                this.textBox_TotalRecords.Text = string.Empty;
            }

            if (this.DatabaseIsSelectedChanged != null)
            {
                // Single selection: the second flag is false and the third is the same
                // not-imported flag given to the Activate button.
                this.DatabaseIsSelectedChanged(true, false, DBIsActive_Description);
            }

            this.Update();
            this.m_BlockEvents = false;
            this.m_AlreadyDoingGUIUpdate = false;
        }



        /// <summary>
        /// Check whether the server is a standalone server or a cluster load balancer
        /// </summary>
        private bool IsStandaloneOrLoadBalancer(eInstanceType serverType)
        {
            return (serverType == eInstanceType.StandaloneServer ||
                    serverType == eInstanceType.LoadBalancer);
        }

        /// <summary>
        /// Manage the GUI 
        /// </summary>
        private void ManageGuiForMultiSelection(bool bIsCurrentDBActive, eDatabaseConfigurationStatus currentDBState)
        {
            // Clears every per-database field and disables the actions that need exactly one
            // database.
            bool DBNotImported = false;
            // Display the appropriate GUI features for a multi selection
            this.textBox_DBSource.Text = string.Empty;
            this.textBox_DatabaseType.Text = string.Empty;
            this.textBox_DBStatus.Text = string.Empty;
            this.textBox_TotalRecords.Text = string.Empty;

            this.progressBar_Import.Visible = false;
            this.button_CancelImport.Visible = false;
            this.textBox_ProgressRecords.Visible = false;

            this.button_GeneralSettings.Enabled = false;

            this.button_ImportSettings.Enabled = false;
            this.gridTableRecordsPreview.Columns.Clear();
            this.button_Rename.Enabled = false;
            // if the current DB is imported (ready or in error)
            if (currentDBState == eDatabaseConfigurationStatus.Ready ||
                currentDBState == eDatabaseConfigurationStatus.Error)
            {
                // A reference database in Ready or Error can be toggled either way.
                this.ManageActivateDeactivateButton(bIsCurrentDBActive, false);
                DBNotImported = false;
            }
            // otherwise the current DB is not imported
            else
            {
                // Otherwise Activate is disabled for an inactive reference database, while an
                // active one still offers Deactivate.
                this.ManageActivateDeactivateButton(bIsCurrentDBActive, true);
                DBNotImported = true;
            }

            if (this.DatabaseIsSelectedChanged != null)
            {
                this.DatabaseIsSelectedChanged(true, true, DBNotImported);
            }
        }

        /// <summary>
        /// Manage the Import and Export button
        /// </summary>
        /// <param name="DBStatus">selected Database status</param>
        private void ManageImportExportDatabaseButtons(eDatabaseConfigurationStatus DBStatus)
        {
            // if DB to active is ready, set the Export button enabled
            if (DBStatus == eDatabaseConfigurationStatus.Ready)
            {
                // Export is possible only for a database in Ready; every other status disables it.
                this.button_Export.Enabled = true;
            }
            else
            {
                this.button_Export.Enabled = false;
            }
        }

        /// <summary>
        /// Manage the Activate / Deactivate button
        /// </summary>
        /// <param name="bIsCurrentDBActive">selected Database is active</param>
        /// <param name="bDBNotImported">selected Database is not imported</param>
        private void ManageActivateDeactivateButton(bool bIsCurrentDBActive, bool bDBNotImported)
        {
            // The button names the action it would perform: Deactivate with the not-available icon
            // for an active database, Activate with the available icon otherwise.
            if (bIsCurrentDBActive)
            {
                this.button_Activate.Enabled = true;
                this.button_Activate.Text = MainAdministrationDialog_lng.Deactivate;
                this.button_Activate.ImageIndex = this.imageList_DB_State.Images.IndexOfKey("Icon_Available_Not.png");
            }
            else
            {
                // if DB is not imported, avoid to let it activated
                this.button_Activate.Enabled = !bDBNotImported;
                this.button_Activate.Text = MainAdministrationDialog_lng.Activate;
                this.button_Activate.ImageIndex = this.imageList_DB_State.Images.IndexOfKey("Icon_Available.png");
            }

            // Raised on every call, also when the flag did not change.
            if (this.DatabaseIsActiveChanged != null)
            {
                this.DatabaseIsActiveChanged(bIsCurrentDBActive);
            }
        }


        /// <summary>
        /// Manage the ProgressBar
        /// </summary>
        /// <param name="DBNameCurrent">current Database name</param>
        /// <param name="DBStatus">current Database status</param>
        /// <param name="DBProperties">current Database properties</param>
        private void ManageProgressBarAndImportButton(string DBNameCurrent, eDatabaseConfigurationStatus DBStatus, DatabaseProperties DBProperties)
        {
            // if DB Selected is in import process 
            if (DBStatus == eDatabaseConfigurationStatus.Importing)
            {
                // Import running: show the progress controls and Cancel, block new import settings
                // and start polling unless a poll is already running.
                this.button_CancelImport.Visible = true;
                this.progressBar_Import.Visible = true;
                this.textBox_ProgressRecords.Visible = true;
                this.button_CancelImport.Focus();
                this.button_ImportSettings.Enabled = false;

                // Start the thread to update the progress bar
                if (!this.backgroundWorkerImport.IsBusy)
                {
                    // The worker reads the database to poll from
                    // m_DatabaseUseAsReferenceForProgressBar on each pass.
                    this.backgroundWorkerImport.RunWorkerAsync(DBNameCurrent);
                }
            }
            // if DB is not in import process, let's hide the progress bar
            else
            {
                this.progressBar_Import.Visible = false;
                this.textBox_ProgressRecords.Visible = false;
                this.button_CancelImport.Visible = false;
                // Outside an import the Import Settings button is enabled here, whatever the
                // server type.
                this.button_ImportSettings.Enabled = true;
            }

            if (DBStatus == eDatabaseConfigurationStatus.Ready ||
                DBStatus == eDatabaseConfigurationStatus.Error)
            {
                // DBProperties is non-null in these two states because UpdateGUI read it for
                // exactly them.
                this.textBox_TotalRecords.Text = DBProperties.NumberOfRecords.ToString();
            }
            else
            {
                this.textBox_TotalRecords.Text = string.Empty;
            }
        }

        /// <summary>
        /// Manage the general settings buttons
        /// </summary>
        /// <param name="DB_Status">current Database status</param>
        private void ManageDisplay_buttonGeneralSettings(eDatabaseConfigurationStatus DB_Status)
        {
            // if DB's status is Ready or in Error, we can enable it.
            if (DB_Status == eDatabaseConfigurationStatus.Ready ||
                DB_Status == eDatabaseConfigurationStatus.Error)
            {
                // Settings can only be edited for databases that are Ready or in Error.
                this.button_GeneralSettings.Enabled = true;
            }
            // otherwise it must be disabled
            else
            {
                this.button_GeneralSettings.Enabled = false;
            }
        }

        /// <summary>
        /// Manage the rename button
        /// </summary>
        /// <param name="DB_Status">current Database status</param>
        private void ManageDisplay_buttonRename(eDatabaseConfigurationStatus DB_Status)
        {
            // if DB's status is Ready or in Error or if DB's status is Not Defined, we can rename it.
            if (DB_Status == eDatabaseConfigurationStatus.Ready ||
                DB_Status == eDatabaseConfigurationStatus.Error ||
                DB_Status == eDatabaseConfigurationStatus.Created)
            {
                // Rename is also allowed in Created, unlike General Settings.
                this.button_Rename.Enabled = true;
            }
            // otherwise it must be disabled
            else
            {
                this.button_Rename.Enabled = false;
            }
        }


        /// <summary>
        /// Get a list of databases from the server and refresh the GUI
        /// </summary>
        internal void ActualizeDBsListFromServer(bool bUpdateAllGuiAtTheEnd)
        {
            // The caller's block state is restored at the end instead of forcing false.
            bool blockEvents_Save = this.m_BlockEvents;

            List<string> listDBNamesSelected = null;
            List<string> ListOfDbName = null;
            List<Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon> ListDBsStateToDisplay = null;
            List<eDatabaseType> ListDBsTypeToDisplay = null;

            // Blocks list events while items are cleared and re-added.
            this.m_BlockEvents = true;

            //  save selected item
            //---------------------------
            if (this.list_AvailableDBs.SelectedItems != null &&
                this.list_AvailableDBs.SelectedItems.Count > 0)
            {
                // Selected names are kept so the selection can be restored by name after the list
                // is rebuilt.
                listDBNamesSelected = new List<string>();
                for (int i = 0; i < this.list_AvailableDBs.SelectedItems.Count; i++)
                {
                    listDBNamesSelected.Add(this.list_AvailableDBs.SelectedItems[i].Text);
                }
            }

            //  get list of Databases from the server
            //---------------------------
            ListOfDbName = this.GetListDBsFromServer(out ListDBsStateToDisplay, out ListDBsTypeToDisplay);

            // Cleared even when the server call failed, which leaves the list empty in that case.
            this.list_AvailableDBs.Items.Clear();

            if (ListOfDbName != null)
            {
                for (int i = 0; i < ListOfDbName.Count; i++)
                {
                    System.Windows.Forms.ListViewItem item = new System.Windows.Forms.ListViewItem(ListOfDbName[i]);
                    // The item's Name doubles as its key for Items[name] and ContainsKey lookups.
                    item.Name = ListOfDbName[i];
                    this.list_AvailableDBs.Items.Add(item);

                    // ListDBsStateToDisplay and ListDBsTypeToDisplay hold one entry per name in
                    // the same order, so index i describes ListOfDbName[i].
                    switch (ListDBsStateToDisplay[i])
                    {
                        case Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon.Activated:
                            item.StateImageIndex = this.imageList_DB_State.Images.IndexOfKey("Icon_Available.png");
                            break;
                        case Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon.Deactivated:
                            item.StateImageIndex = this.imageList_DB_State.Images.IndexOfKey("Icon_Available_Not.png");
                            break;
                        case Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon.Error:
                            item.StateImageIndex = this.imageList_DB_State.Images.IndexOfKey("Warning.ico");
                            break;
                        case Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon.Busy:
                            item.StateImageIndex = this.imageList_DB_State.Images.IndexOfKey("Hourglass.ico");
                            break;
                        case Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon.ReviewSettingsActive:
                            item.StateImageIndex = this.imageList_DB_State.Images.IndexOfKey("Icon_Available_Question.png");
                            break;
                        case Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon.ReviewSettingsDeactive:
                            item.StateImageIndex = this.imageList_DB_State.Images.IndexOfKey("Icon_NotAvailable_QuestionMark.png");
                            break;
                        default:
                            // Other states leave the item's default state image.
                            break;
                    }

                    switch (ListDBsTypeToDisplay[i])
                    {
                        case eDatabaseType.RelationalDBServer:
                            item.ImageIndex = this.imageListDBType.Images.IndexOfKey("database.png");
                            break;
                        case eDatabaseType.TextFile:
                            item.ImageIndex = this.imageListDBType.Images.IndexOfKey("text.png");
                            break;
                        default:
                            break;
                    }
                }

                //  restore the selection
                //---------------------------
                if (this.list_AvailableDBs.Items.Count > 0)
                {
                    this.list_AvailableDBs.SelectedItems.Clear();
                    if (listDBNamesSelected != null)
                    {
                        for (int i = 0; i < listDBNamesSelected.Count; i++)
                        {
                            // Names that no longer exist on the server are skipped.
                            if (this.list_AvailableDBs.Items.ContainsKey(listDBNamesSelected[i]))
                            {
                                // Both Selected and SelectedIndices are set, so several saved
                                // names can end up selected together.
                                this.list_AvailableDBs.Items[listDBNamesSelected[i]].Selected = true;
                                // use to deactivate many databases at the same time
                                this.list_AvailableDBs.SelectedIndices.Add(this.list_AvailableDBs.Items[listDBNamesSelected[i]].Index);
                            }
                        }
                    }

                    // if nothing is selected , select the first one arbitrary 
                    if (listDBNamesSelected == null || this.list_AvailableDBs.SelectedItems.Count == 0)
                    {
                        // When no saved name survives, the first database is selected.
                        this.list_AvailableDBs.Items[0].Selected = true;
                        this.list_AvailableDBs.SelectedIndices.Add(0);
                    }

                    // Scrolls the first selected item into view.
                    this.list_AvailableDBs.SelectedItems[0].EnsureVisible();
                }
            }

            this.m_BlockEvents = blockEvents_Save;

            if (bUpdateAllGuiAtTheEnd)
            {
                // Callers that run their own refresh pass false to avoid a nested UpdateGUI.
                this.UpdateGUI();
            }
        }


        /// <summary>
        /// Update the Database Status in GUI
        /// </summary>
        /// <param name="DatabaseName">Database name</param>
        private void UpdateStatus(string DatabaseName)
        {
            QUANODORConfigProxy quanodorConfig = null;
            eDatabaseConfigurationStatus status = eDatabaseConfigurationStatus.Created;
            try
            {
                quanodorConfig = ConnectionHelper.Connect(this.m_LoginCredentials.ServerName,
                                                       this.m_LoginCredentials.InstanceName,
                                                       this.m_LoginCredentials.ServerPort,
                                                       this.m_LoginCredentials.IsSingleSignOn,
                                                       this.m_LoginCredentials.Domain,
                                                       this.m_LoginCredentials.Username,
                                                       this.m_LoginCredentials.GetPassword(),
                                                       pingWithCredentials: true
                                                    );

                // Reads the status of the named database and writes its text form into the status
                // field.
                status = quanodorConfig.GetDatabaseStatus(DatabaseName);
                this.textBox_DBStatus.Text = this.ConvertDatabaseStatusToText(status);
            }
            catch (ExceptionTimeOut)
            {
                // Timeouts go back to the caller; other errors are shown and the status text is
                // left unchanged.
                throw;
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                if (quanodorConfig != null)
                {
                    quanodorConfig.CloseProxy();
                }
            }
        }


        /// <summary>
        /// Add a new database (without any properties) and select it.
        /// </summary>
        private void AddNewDatabase(string DatabaseName, eDatabaseType DatabaseType)
        {
            //  add the database
            //=================================
            QUANODORConfigProxy quanodorConfig = null;
            bool blockEvents_Save = this.m_BlockEvents;
            try
            {
                quanodorConfig = ConnectionHelper.Connect(this.m_LoginCredentials.ServerName,
                                                       this.m_LoginCredentials.InstanceName,
                                                       this.m_LoginCredentials.ServerPort,
                                                       this.m_LoginCredentials.IsSingleSignOn,
                                                       this.m_LoginCredentials.Domain,
                                                       this.m_LoginCredentials.Username,
                                                       this.m_LoginCredentials.GetPassword(),
                                                       pingWithCredentials: true
                                                    );

                // No catch here: a failed AddDatabase leaves the list untouched and the exception
                // reaches the caller once the proxy is closed.
                quanodorConfig.AddDatabase(DatabaseName, DatabaseType);
            }
            finally
            {
                if (quanodorConfig != null)
                {
                    quanodorConfig.CloseProxy();
                }
            }

            //  Update the DB list on the GUI
            //===================================
            this.m_BlockEvents = true;

            System.Windows.Forms.ListViewItem item = new System.Windows.Forms.ListViewItem(DatabaseName);
            item.Name = DatabaseName;
            // The item is added locally with its name as key and selected through SelectedIndices;
            // UpdateGUI then reloads the full list from the server and restores this selection by
            // name.
            this.list_AvailableDBs.Items.Add(item);
            this.list_AvailableDBs.SelectedItems.Clear();
            //use to manage multidatabase selection
            this.list_AvailableDBs.SelectedIndices.Add(this.list_AvailableDBs.Items[DatabaseName].Index);

            this.m_BlockEvents = blockEvents_Save;
            this.UpdateGUI();
        }

        /// <summary>
        /// Get the list of database from the UI Listview
        /// </summary>
        private List<string> GetListDBsFromUI()
        {
            // Returns an empty list, not null, when the list view is disabled.
            List<string> listDBs = new List<string>();

            if (this.list_AvailableDBs.Enabled)
            {
                for (int i = 0; i < this.list_AvailableDBs.Items.Count; i++)
                {
                    listDBs.Add(this.list_AvailableDBs.Items[i].Text);
                }
            }

            return listDBs;
        }

        /// <summary>
        /// Convert the database status enumeration to the good corresponding string
        /// </summary>
        private string ConvertDatabaseStatusToText(eDatabaseConfigurationStatus Status)
        {
            string textStatus = string.Empty;
            eDatabaseConfigurationStatus newEnum = Status;
            // A status without a case gives an empty string.
            switch (newEnum)
            {
                case eDatabaseConfigurationStatus.Created:
                    textStatus = MainAdministrationDialog_lng.StateDBCreate;
                    break;
                case eDatabaseConfigurationStatus.Error:
                    textStatus = MainAdministrationDialog_lng.StateDBError;
                    break;
                case eDatabaseConfigurationStatus.Importing:
                    textStatus = MainAdministrationDialog_lng.StateDBImporting;
                    break;
                case eDatabaseConfigurationStatus.Loading:
                    textStatus = MainAdministrationDialog_lng.StateDBLoading;
                    break;
                case eDatabaseConfigurationStatus.Ready:
                    textStatus = MainAdministrationDialog_lng.StateDBReady;
                    break;
                case eDatabaseConfigurationStatus.Unloading:
                    textStatus = MainAdministrationDialog_lng.StateDBUnloading;
                    break;
                case eDatabaseConfigurationStatus.ReviewSettings:
                    textStatus = MainAdministrationDialog_lng.StateDBReviewSettings;
                    break;
            }

            return textStatus;
        }

        /// <summary>
        /// Get the list of database from the Server
        /// </summary>
        private List<string> GetListDBsFromServer(
            /* OUT */ out List<Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon> ListDBsStateToDisplay,
            /* OUT */ out List<eDatabaseType> ListDBsTypeToDisplay)
        {
            // Returns names with two parallel out lists of icon state and type. An empty server
            // name gives empty lists; a non-timeout failure shows a message and returns null, with
            // the out lists holding whatever was added before the failure; timeouts are rethrown.
            List<string> listDBs = null;
            ListDBsStateToDisplay = new List<Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon>();
            ListDBsTypeToDisplay = new List<eDatabaseType>();

            if (string.IsNullOrEmpty(this.m_LoginCredentials.ServerName))
            {
                return new List<string>();
            }

            QUANODORConfigProxy quanodorConfig = null;
            eDatabaseConfigurationStatus currentDBStatus;
            try
            {
                quanodorConfig = ConnectionHelper.Connect(this.m_LoginCredentials.ServerName,
                                                       this.m_LoginCredentials.InstanceName,
                                                       this.m_LoginCredentials.ServerPort,
                                                       this.m_LoginCredentials.IsSingleSignOn,
                                                       this.m_LoginCredentials.Domain,
                                                       this.m_LoginCredentials.Username,
                                                       this.m_LoginCredentials.GetPassword(),
                                                       pingWithCredentials: true
                                                    );

                listDBs = quanodorConfig.GetAvailableDatabases();
                if (listDBs == null)
                {
                    // A null list from the server becomes an error naming the server, shown by the
                    // catch below.
                    string ServerName = this.m_LoginCredentials.ServerName + ":" +
                    (string.IsNullOrEmpty(this.m_LoginCredentials.InstanceName) ? string.Empty : ("/" + this.m_LoginCredentials.InstanceName)) +
                    this.m_LoginCredentials.ServerPort;

                    throw new Exception(string.Format(MainAdministrationDialog_lng.FailGetAvailableDBsBecauseTimeout, ServerName));
                }
            
                for (int i = 0; i < listDBs.Count; i++)
                {
                    string currentDB = listDBs[i];

                    // Error shows a warning, Created shows deactivated, Importing, Loading and
                    // Unloading show busy, ReviewSettings shows a question icon split by the
                    // active flag, and every other status shows activated or deactivated from the
                    // properties.
                    currentDBStatus = quanodorConfig.GetDatabaseStatus(currentDB);

                    // Set Database state
                    if (currentDBStatus == eDatabaseConfigurationStatus.Error)
                    {
                        ListDBsStateToDisplay.Add(Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon.Error);
                    }
                    else if (currentDBStatus == eDatabaseConfigurationStatus.Created)
                    {
                        ListDBsStateToDisplay.Add(Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon.Deactivated);
                    }
                    else if (currentDBStatus == eDatabaseConfigurationStatus.Importing ||
                            currentDBStatus == eDatabaseConfigurationStatus.Loading ||
                            currentDBStatus == eDatabaseConfigurationStatus.Unloading)
                    {
                        ListDBsStateToDisplay.Add(Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon.Busy);
                    }
                    else if (currentDBStatus == eDatabaseConfigurationStatus.ReviewSettings)
                    {
                        DatabaseProperties currentDBProperties = quanodorConfig.GetDatabaseProperties(currentDB);

                        if (currentDBProperties.DatabaseIsActive)
                        {
                            ListDBsStateToDisplay.Add(Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon.ReviewSettingsActive);
                        }
                        else
                        {
                            ListDBsStateToDisplay.Add(Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon.ReviewSettingsDeactive);
                        }
                    }
                    else
                    {
                        DatabaseProperties currentDBProperties = quanodorConfig.GetDatabaseProperties(currentDB);

                        if (currentDBProperties.DatabaseIsActive)
                        {
                            ListDBsStateToDisplay.Add(Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon.Activated);
                        }
                        else
                        {
                            ListDBsStateToDisplay.Add(Galtarix.QUANODOR.AdministrationUI.Utilities.eDBStateForIcon.Deactivated);
                        }
                    }

                    //  add database type for icons management
                    eDatabaseType databaseType = quanodorConfig.GetDatabaseType(currentDB);
                    // One state and one type are added per name, keeping the three lists aligned.
                    ListDBsTypeToDisplay.Add(databaseType);

                }

            }
            catch (ExceptionTimeOut)
            {
                throw;
            }
            catch (Exception exp)
            {
                listDBs = null;
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                if (quanodorConfig != null)
                {
                    quanodorConfig.CloseProxy();
                }
            }

            return listDBs;
        }

        /// <summary>
        /// Get the list of selected Databases name
        /// </summary>
        /// <returns></returns>
        private List<string> GetListSelectedDBsName()
        {
            // Null, not an empty list, when nothing is selected; callers test for null.
            List<string> listDatabaseNamesSelected = null;

            if (this.list_AvailableDBs.SelectedIndices.Count > 0)
            {
                listDatabaseNamesSelected = new List<string>();
                for (int i = 0; i < this.list_AvailableDBs.SelectedIndices.Count; i++)
                {
                    // SelectedItems is indexed by position; both selection collections have the
                    // same count.
                    listDatabaseNamesSelected.Add(this.list_AvailableDBs.SelectedItems[i].Text);
                }
            }

            return listDatabaseNamesSelected;
        }

        #region "Database import"

        /// <summary>
        /// Runs the whole poll loop on the worker thread.
        /// </summary>
        private void backgroundWorkerImport_DoWork(object sender, DoWorkEventArgs e)
        {
            BackgroundWorker worker = sender as BackgroundWorker;

            this.UpdateProgressBar(worker, e);

            // Cancellation is only checked after UpdateProgressBar has finished its poll loop.
            if (worker.CancellationPending)
            {
                e.Cancel = true;
            }
        }


        /// <summary>
        /// BackgroundWorker raises this through the synchronization context it captured when
        /// started, so the controls can be set here.
        /// </summary>
        private void backgroundWorkerImport_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            DataImportProgress progress = (DataImportProgress)e.UserState;
            if (progress.NumberTotalOfRecordsKnow == true)
            {
                // Known total: the bar takes the percentage and the label the record count.
                this.progressBar_Import.Value = e.ProgressPercentage;
                this.textBox_ProgressRecords.Text = progress.ProgressNumberRecords.ToString();
            }
            else
            {
                // Unknown total: the bar creeps forward and wraps, 98, 99, 0, 1, and the label
                // shows the dump-file text.
                int newValue = (this.progressBar_Import.Value + 1) % 100;
                this.progressBar_Import.Value = newValue;
                this.textBox_ProgressRecords.Text = MainAdministrationDialog_lng.DumpFileCreation;
            }
        }



        /// <summary>
        /// An error from the worker is shown; a cancelled run stops here, otherwise UpdateGUI
        /// refreshes and starts polling again if the shown database is still importing.
        /// </summary>
        private void backgroundWorkerImport_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                MessageBox.Show(e.Error.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);

            }
            if (e.Cancelled)
            {
                return;
            }

            this.UpdateGUI();
        }


        /// <summary>
        /// Database import background process - Core
        /// </summary>
        /// <param name="worker">The ProccessWorker object</param>
        /// <param name="e">DoWorkEventArgs object</param>
        private void UpdateProgressBar(BackgroundWorker worker, DoWorkEventArgs e)
        {
            QUANODORConfigProxy quanodorConfig = null;
            eDatabaseConfigurationStatus status = eDatabaseConfigurationStatus.Created;

            try
            {
                // One proxy serves the whole poll loop and is closed in finally.
                quanodorConfig = ConnectionHelper.Connect(this.m_LoginCredentials.ServerName,
                                                       this.m_LoginCredentials.InstanceName,
                                                       this.m_LoginCredentials.ServerPort,
                                                       this.m_LoginCredentials.IsSingleSignOn,
                                                       this.m_LoginCredentials.Domain,
                                                       this.m_LoginCredentials.Username,
                                                       this.m_LoginCredentials.GetPassword(),
                                                       pingWithCredentials: true
                                                    );

                // be sure that databases's status is set to 'importing'
                System.Threading.Thread.Sleep(500);

                // Here we must keep in mind the database using the importation as the user
                // can change the selected database in the list view.
                string databaseName;
                long currentRecord = 0;
                long totalOfRecord = 0;
                int ProgressInProcent = 0;

                DataImportProgress data = new DataImportProgress();

                // TimeWithEqualNumber adds up the sleep time while the reported record count does
                // not move; LastNumber holds the last count seen.
                int TimeWithEqualNumber = 0;
                long LastNumber = 0;

                int SleepTime = 50; // in ms

                // compute the progress status, update progress bar and counter every 50 ms until the import is done.
                while (true)
                {
                    // Read again on every pass, so a change of the displayed database redirects
                    // the polling, and an empty name ends it.
                    databaseName = this.m_DatabaseUseAsReferenceForProgressBar;

                    if (string.IsNullOrEmpty(databaseName))
                    {
                        break;
                    }

                    status = quanodorConfig.GetDatabaseStatus(databaseName);
                    // Ready or Created ends the loop, as does a stall: at 50 ms per unchanged pass
                    // the counter passes 60000 after 1201 passes, a little over a minute once call
                    // time is added.
                    if (status == eDatabaseConfigurationStatus.Ready ||
                        status == eDatabaseConfigurationStatus.Created ||
                        TimeWithEqualNumber > 60000)   //  timeout
                    {
                        break;
                    }


                    // retrieve the number of records being imported and the total number of records to import
                    quanodorConfig.RecordsOnImport(databaseName, out currentRecord, out totalOfRecord);
                    if (totalOfRecord == 0)
                    {
                        data.NumberTotalOfRecordsKnow = false;
                    }
                    else
                    {
                        data.NumberTotalOfRecordsKnow = true;
                        // Example: 250 of 1000 records gives 0.25 * 100 = 25 percent. When the
                        // total is 0 only the flag changes and the record count keeps its old
                        // value, so a lasting unknown total also counts toward the stall limit.
                        ProgressInProcent = (int)(((float)currentRecord / (float)totalOfRecord) * 100);
                        data.ProgressInProcent = ProgressInProcent;
                        data.ProgressNumberRecords = currentRecord;
                    }

                    // update progress bar and import progress labels with the values not already updated.
                    worker.ReportProgress(ProgressInProcent, data);

                    if (LastNumber == data.ProgressNumberRecords)
                    {
                        TimeWithEqualNumber += SleepTime;
                    }
                    else
                    {
                        TimeWithEqualNumber = 0;
                        LastNumber = data.ProgressNumberRecords;
                    }

                    // worker is idle until the next check
                    System.Threading.Thread.Sleep(SleepTime);
                }

                //  update GUI the last time
                quanodorConfig.RecordsOnImport(databaseName, out currentRecord, out totalOfRecord);
                // One last report after the loop so the display shows the final count; here
                // ProgressNumberRecords is set even when the total is unknown.
                if (totalOfRecord == 0L)
                {
                    data.NumberTotalOfRecordsKnow = false;
                }
                else
                {
                    data.NumberTotalOfRecordsKnow = true;
                    ProgressInProcent = (int)(((float)currentRecord / (float)totalOfRecord) * 100);
                    data.ProgressInProcent = ProgressInProcent;
                    data.ProgressNumberRecords = currentRecord;
                }
                data.ProgressNumberRecords = currentRecord;
                worker.ReportProgress(ProgressInProcent, data);
            }
            catch (ExceptionTimeOut)
            {
                throw;
            }
            catch (Exception exp)
            {
                // Errors other than timeouts are shown and end the polling; the proxy is still
                // closed in finally.
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                if (quanodorConfig != null)
                {
                    quanodorConfig.CloseProxy();
                }
            }
        }

        #endregion

        /// <summary>
        /// Reloads the log tab on request, with the wait cursor reset before any message box
        /// appears.
        /// </summary>
        private void btn_Refresh_Click(object sender, EventArgs e)
        {
            this.Cursor = Cursors.WaitCursor;

            try
            {
                this.RefreshLogfilePreview();
            }
            catch (ExceptionTimeOut)
            {
                // just to avoid the exception in case of a timeout while loging
            }
            catch (Exception exp)
            {
                this.Cursor = Cursors.Default;
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

            this.Cursor = Cursors.Default;
        }

        private void RefreshLogfilePreview()
        {
            // No credentials or an exactly empty server name means nothing to fetch; server errors
            // are not caught here and reach the calling handler.
            if (this.m_LoginCredentials == null || this.m_LoginCredentials.ServerName == string.Empty)
            {
                return;
            }

            int warnings = 0;
            int errors = 0;

            QUANODORConfigProxy quanodorConfig = null;
            try
            {
                quanodorConfig = ConnectionHelper.Connect(this.m_LoginCredentials.ServerName,
                                                       this.m_LoginCredentials.InstanceName,
                                                       this.m_LoginCredentials.ServerPort,
                                                       this.m_LoginCredentials.IsSingleSignOn,
                                                       this.m_LoginCredentials.Domain,
                                                       this.m_LoginCredentials.Username,
                                                       this.m_LoginCredentials.GetPassword(),
                                                       pingWithCredentials: true
                                                    );

                // Both counters come from the server in one call.
                quanodorConfig.GetErrorCounters(out warnings, out errors);

                this.txt_Warnings.Text = warnings.ToString();
                this.txt_Errors.Text = errors.ToString();

                List<string> linePreview;

                // The radio buttons choose between all recent messages and error messages only.
                if (this.rb_AllMessages.Checked)
                {
                    linePreview = quanodorConfig.GetRecentLogMessages();
                }
                else
                {
                    linePreview = quanodorConfig.GetRecentErrorLogMessages();
                }

                // The list is reversed before display, so its last entry appears on the first
                // line.
                linePreview.Reverse();
                this.txt_LogfilePreview.Lines = linePreview.ToArray();

            }
            finally
            {
                if (quanodorConfig != null)
                {
                    quanodorConfig.CloseProxy();
                }
            }
        }

        /// <summary>
        /// Resets the server's counters and reloads the log tab, showing any failure.
        /// </summary>
        private void btn_Clear_Click(object sender, EventArgs e)
        {
            this.Cursor = Cursors.WaitCursor;
            try
            {
                this.ClearMessagesInControlAndServer();
            }
            catch (ExceptionTimeOut)
            {
                // just to avoid the exception in case of a timeout while loging
            }
            catch (Exception exp)
            {
                this.Cursor = Cursors.Default;
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

            this.Cursor = Cursors.Default;
        }

        private void ClearMessagesInControlAndServer()
        {
            // The counters read 0 even without a configured server, since they are set before the
            // credential check.
            this.txt_Warnings.Text = "0";
            this.txt_Errors.Text = "0";

            if (this.m_LoginCredentials == null || this.m_LoginCredentials.ServerName == string.Empty)
            {
                return;
            }

            QUANODORConfigProxy quanodorConfig = null;
            try
            {
                quanodorConfig = ConnectionHelper.Connect(this.m_LoginCredentials.ServerName,
                                                       this.m_LoginCredentials.InstanceName,
                                                       this.m_LoginCredentials.ServerPort,
                                                       this.m_LoginCredentials.IsSingleSignOn,
                                                       this.m_LoginCredentials.Domain,
                                                       this.m_LoginCredentials.Username,
                                                       this.m_LoginCredentials.GetPassword(),
                                                       pingWithCredentials: true
                                                    );

                quanodorConfig.ResetErrorCounters();

                // Reloads counts and messages through RefreshLogfilePreview, which opens its own
                // second connection while this one is still open.
                this.RefreshLogfilePreview();
            }
            finally
            {
                if (quanodorConfig != null)
                {
                    quanodorConfig.CloseProxy();
                }
            }
        }

        private void tabSettingsAndReport_Selected(object sender, TabControlEventArgs e)
        {
            // Only the log tab (index 1) triggers a server read; choosing the settings tab does
            // nothing here.
            if (this.tabSettingsAndReport.SelectedIndex == 1)
            {
                this.Cursor = Cursors.WaitCursor;

                try
                {
                    this.RefreshLogfilePreview();
                }
                catch (ExceptionTimeOut)
                {
                    // just to avoid the exception in case of a timeout while loging
                }
                catch (Exception exp)
                {
                    this.Cursor = Cursors.Default;
                    MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }

                this.Cursor = Cursors.Default;
            }
        }

        private void rb_CheckedChanged(object sender, EventArgs e)
        {
            // Shared by both radio buttons; changing the choice raises CheckedChanged on both, so
            // the log is read twice.
            this.Cursor = Cursors.WaitCursor;

            try
            {
                try
                {
                    this.RefreshLogfilePreview();
                }
                catch (ExceptionTimeOut)
                {
                    // just to avoid the exception in case of a timeout while loging
                }
                catch (Exception exp)
                {
                    this.Cursor = Cursors.Default;
                    MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            finally
            {
                this.Cursor = Cursors.Default;
            }
        }
        

        #region "List management"

        /// <summary>
        /// Single selections are handled by ItemActivate; this handler refreshes only when several
        /// items are selected, after switching to the settings tab.
        /// </summary>
        private void list_AvailableDBs_MouseClick(object sender, MouseEventArgs e)
        {
            // for multiple selection only
            this.tabSettingsAndReport.SelectedIndex = 0;

            try
            {
                if (this.list_AvailableDBs.SelectedItems.Count > 1)
                {
                    this.UpdateGUI();
                }
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Any key switches to the settings tab; only Ctrl+A goes further.
        /// </summary>
        private void list_AvailableDBs_KeyDown(object sender, KeyEventArgs e)
        {
            // for multiple selection only
            this.tabSettingsAndReport.SelectedIndex = 0;

            // KeyValue equal to 'A' is the A key code; Ctrl+A selects every item and then
            // refreshes once.
            if (e.Control && e.KeyValue == (int)'A')
            {
                int count = this.list_AvailableDBs.Items.Count;

                this.list_AvailableDBs.SelectedItems.Clear();

                // select everything
                for (int i = 0; i < count; i++)
                {
                    this.list_AvailableDBs.SelectedIndices.Add(i);
                }

                try
                {
                    this.UpdateGUI();
                }
                catch (Exception exp)
                {
                    MessageBox.Show(exp.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }
        
        #endregion


        #region "UI management"


        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing"></param>
        protected override void Dispose(bool disposing)
        {
            // Disposes the designer container, which owns the image lists and the tool tip created
            // with it, before the base class disposes the control.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DatabasePropertiesControl));
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.groupBox_AvailableDatabases = new System.Windows.Forms.GroupBox();
            this.list_AvailableDBs = new System.Windows.Forms.ListView();
            this.col1 = new System.Windows.Forms.ColumnHeader();
            this.imageListDBType = new System.Windows.Forms.ImageList(this.components);
            this.imageList_DB_State = new System.Windows.Forms.ImageList(this.components);
            this.button_Remove = new System.Windows.Forms.Button();
            this.button_Add = new System.Windows.Forms.Button();
            this.button_Import = new System.Windows.Forms.Button();
            this.button_Export = new System.Windows.Forms.Button();
            this.button_Activate = new System.Windows.Forms.Button();
            this.button_Rename = new System.Windows.Forms.Button();
            this.tabSettingsAndReport = new System.Windows.Forms.TabControl();
            this.tabDBSettings = new System.Windows.Forms.TabPage();
            this.textBox_ProgressRecords = new System.Windows.Forms.Label();
            this.textBox_TotalRecords = new System.Windows.Forms.Label();
            this.textBox_DBStatus = new System.Windows.Forms.Label();
            this.textBox_DatabaseType = new System.Windows.Forms.Label();
            this.label_DatabaseType = new System.Windows.Forms.Label();
            this.progressBar_Import = new System.Windows.Forms.ProgressBar();
            this.button_CancelImport = new System.Windows.Forms.Button();
            this.groupBox_TablePreview = new System.Windows.Forms.GroupBox();
            this.gridTableRecordsPreview = new System.Windows.Forms.DataGridView();
            this.textBox_DBSource = new System.Windows.Forms.TextBox();
            this.label_TotalRecords = new System.Windows.Forms.Label();
            this.button_GeneralSettings = new System.Windows.Forms.Button();
            this.button_ImportSettings = new System.Windows.Forms.Button();
            this.labelDBStatus = new System.Windows.Forms.Label();
            this.label_DBSource = new System.Windows.Forms.Label();
            this.tabServerLogReport = new System.Windows.Forms.TabPage();
            this.rb_Warnings = new System.Windows.Forms.RadioButton();
            this.rb_AllMessages = new System.Windows.Forms.RadioButton();
            this.lbl_LogfilePreview = new System.Windows.Forms.Label();
            this.txt_LogfilePreview = new System.Windows.Forms.RichTextBox();
            this.btn_Clear = new System.Windows.Forms.Button();
            this.btn_Refresh = new System.Windows.Forms.Button();
            this.txt_Warnings = new System.Windows.Forms.Label();
            this.txt_Errors = new System.Windows.Forms.Label();
            this.lbl_Warnings = new System.Windows.Forms.Label();
            this.lbl_Errors = new System.Windows.Forms.Label();
            this.backgroundWorkerImport = new System.ComponentModel.BackgroundWorker();
            this.toolTip_Manager = new System.Windows.Forms.ToolTip(this.components);
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            this.groupBox_AvailableDatabases.SuspendLayout();
            this.tabSettingsAndReport.SuspendLayout();
            this.tabDBSettings.SuspendLayout();
            this.groupBox_TablePreview.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gridTableRecordsPreview)).BeginInit();
            this.tabServerLogReport.SuspendLayout();
            this.SuspendLayout();
            // 
            // splitContainer1
            // 
            this.splitContainer1.AccessibleDescription = null;
            this.splitContainer1.AccessibleName = null;
            resources.ApplyResources(this.splitContainer1, "splitContainer1");
            this.splitContainer1.BackgroundImage = null;
            this.splitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1;
            this.splitContainer1.Font = null;
            this.splitContainer1.Name = "splitContainer1";
            // 
            // splitContainer1.Panel1
            // 
            this.splitContainer1.Panel1.AccessibleDescription = null;
            this.splitContainer1.Panel1.AccessibleName = null;
            resources.ApplyResources(this.splitContainer1.Panel1, "splitContainer1.Panel1");
            this.splitContainer1.Panel1.BackgroundImage = null;
            this.splitContainer1.Panel1.Controls.Add(this.groupBox_AvailableDatabases);
            this.splitContainer1.Panel1.Font = null;
            this.toolTip_Manager.SetToolTip(this.splitContainer1.Panel1, resources.GetString("splitContainer1.Panel1.ToolTip"));
            // 
            // splitContainer1.Panel2
            // 
            this.splitContainer1.Panel2.AccessibleDescription = null;
            this.splitContainer1.Panel2.AccessibleName = null;
            resources.ApplyResources(this.splitContainer1.Panel2, "splitContainer1.Panel2");
            this.splitContainer1.Panel2.BackgroundImage = null;
            this.splitContainer1.Panel2.Controls.Add(this.tabSettingsAndReport);
            this.splitContainer1.Panel2.Font = null;
            this.toolTip_Manager.SetToolTip(this.splitContainer1.Panel2, resources.GetString("splitContainer1.Panel2.ToolTip"));
            this.toolTip_Manager.SetToolTip(this.splitContainer1, resources.GetString("splitContainer1.ToolTip"));
            // 
            // groupBox_AvailableDatabases
            // 
            this.groupBox_AvailableDatabases.AccessibleDescription = null;
            this.groupBox_AvailableDatabases.AccessibleName = null;
            resources.ApplyResources(this.groupBox_AvailableDatabases, "groupBox_AvailableDatabases");
            this.groupBox_AvailableDatabases.BackgroundImage = null;
            this.groupBox_AvailableDatabases.Controls.Add(this.list_AvailableDBs);
            this.groupBox_AvailableDatabases.Controls.Add(this.button_Remove);
            this.groupBox_AvailableDatabases.Controls.Add(this.button_Add);
            this.groupBox_AvailableDatabases.Controls.Add(this.button_Import);
            this.groupBox_AvailableDatabases.Controls.Add(this.button_Export);
            this.groupBox_AvailableDatabases.Controls.Add(this.button_Activate);
            this.groupBox_AvailableDatabases.Controls.Add(this.button_Rename);
            this.groupBox_AvailableDatabases.Font = null;
            this.groupBox_AvailableDatabases.MinimumSize = new System.Drawing.Size(158, 523);
            this.groupBox_AvailableDatabases.Name = "groupBox_AvailableDatabases";
            this.groupBox_AvailableDatabases.TabStop = false;
            this.toolTip_Manager.SetToolTip(this.groupBox_AvailableDatabases, resources.GetString("groupBox_AvailableDatabases.ToolTip"));
            // 
            // list_AvailableDBs
            // 
            this.list_AvailableDBs.AccessibleDescription = null;
            this.list_AvailableDBs.AccessibleName = null;
            this.list_AvailableDBs.AccessibleRole = System.Windows.Forms.AccessibleRole.None;
            this.list_AvailableDBs.Activation = System.Windows.Forms.ItemActivation.OneClick;
            resources.ApplyResources(this.list_AvailableDBs, "list_AvailableDBs");
            this.list_AvailableDBs.AutoArrange = false;
            this.list_AvailableDBs.BackgroundImage = null;
            this.list_AvailableDBs.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.col1});
            this.list_AvailableDBs.Font = null;
            this.list_AvailableDBs.FullRowSelect = true;
            this.list_AvailableDBs.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None;
            this.list_AvailableDBs.HideSelection = false;
            this.list_AvailableDBs.LabelEdit = true;
            this.list_AvailableDBs.LargeImageList = this.imageListDBType;
            this.list_AvailableDBs.Name = "list_AvailableDBs";
            this.list_AvailableDBs.ShowGroups = false;
            this.list_AvailableDBs.ShowItemToolTips = true;
            this.list_AvailableDBs.SmallImageList = this.imageListDBType;
            this.list_AvailableDBs.StateImageList = this.imageList_DB_State;
            this.toolTip_Manager.SetToolTip(this.list_AvailableDBs, resources.GetString("list_AvailableDBs.ToolTip"));
            this.list_AvailableDBs.UseCompatibleStateImageBehavior = false;
            this.list_AvailableDBs.View = System.Windows.Forms.View.Details;
            this.list_AvailableDBs.ItemActivate += new System.EventHandler(this.list_AvailableDBs_ItemActivate);
            this.list_AvailableDBs.MouseClick += new System.Windows.Forms.MouseEventHandler(this.list_AvailableDBs_MouseClick);
            this.list_AvailableDBs.KeyDown += new System.Windows.Forms.KeyEventHandler(this.list_AvailableDBs_KeyDown);
            // 
            // col1
            // 
            resources.ApplyResources(this.col1, "col1");
            // 
            // imageListDBType
            // 
            this.imageListDBType.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageListDBType.ImageStream")));
            this.imageListDBType.TransparentColor = System.Drawing.Color.Transparent;
            this.imageListDBType.Images.SetKeyName(0, "database.png");
            this.imageListDBType.Images.SetKeyName(1, "text.png");
            // 
            // imageList_DB_State
            // 
            this.imageList_DB_State.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList_DB_State.ImageStream")));
            this.imageList_DB_State.TransparentColor = System.Drawing.Color.Transparent;
            this.imageList_DB_State.Images.SetKeyName(0, "Check_256_16_green.ico");
            this.imageList_DB_State.Images.SetKeyName(1, "Warning.ico");
            this.imageList_DB_State.Images.SetKeyName(2, "Uncheck_256_16_grey.ico");
            this.imageList_DB_State.Images.SetKeyName(3, "Hourglass.ico");
            this.imageList_DB_State.Images.SetKeyName(4, "Icon_Available.png");
            this.imageList_DB_State.Images.SetKeyName(5, "Icon_Available_Not.png");
            this.imageList_DB_State.Images.SetKeyName(6, "Icon_Available_Question.png");
            this.imageList_DB_State.Images.SetKeyName(7, "Icon_NotAvailable_QuestionMark.png");
            // 
            // button_Remove
            // 
            this.button_Remove.AccessibleDescription = null;
            this.button_Remove.AccessibleName = null;
            resources.ApplyResources(this.button_Remove, "button_Remove");
            this.button_Remove.BackgroundImage = null;
            this.button_Remove.Font = null;
            this.button_Remove.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.Delete_256_16;
            this.button_Remove.Name = "button_Remove";
            this.toolTip_Manager.SetToolTip(this.button_Remove, resources.GetString("button_Remove.ToolTip"));
            this.button_Remove.UseVisualStyleBackColor = true;
            this.button_Remove.Click += new System.EventHandler(this.button_Remove_Click);
            // 
            // button_Add
            // 
            this.button_Add.AccessibleDescription = null;
            this.button_Add.AccessibleName = null;
            resources.ApplyResources(this.button_Add, "button_Add");
            this.button_Add.BackgroundImage = null;
            this.button_Add.Font = null;
            this.button_Add.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.New_16_256;
            this.button_Add.Name = "button_Add";
            this.toolTip_Manager.SetToolTip(this.button_Add, resources.GetString("button_Add.ToolTip"));
            this.button_Add.UseVisualStyleBackColor = true;
            this.button_Add.Click += new System.EventHandler(this.button_Add_Click);
            // 
            // button_Import
            // 
            this.button_Import.AccessibleDescription = null;
            this.button_Import.AccessibleName = null;
            resources.ApplyResources(this.button_Import, "button_Import");
            this.button_Import.BackgroundImage = null;
            this.button_Import.Font = null;
            this.button_Import.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.Import_16_256;
            this.button_Import.Name = "button_Import";
            this.toolTip_Manager.SetToolTip(this.button_Import, resources.GetString("button_Import.ToolTip"));
            this.button_Import.UseVisualStyleBackColor = true;
            this.button_Import.Click += new System.EventHandler(this.button_Import_Click);
            // 
            // button_Export
            // 
            this.button_Export.AccessibleDescription = null;
            this.button_Export.AccessibleName = null;
            resources.ApplyResources(this.button_Export, "button_Export");
            this.button_Export.BackgroundImage = null;
            this.button_Export.Font = null;
            this.button_Export.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.Export_16_256;
            this.button_Export.Name = "button_Export";
            this.toolTip_Manager.SetToolTip(this.button_Export, resources.GetString("button_Export.ToolTip"));
            this.button_Export.UseVisualStyleBackColor = true;
            this.button_Export.Click += new System.EventHandler(this.button_Export_Click);
            // 
            // button_Activate
            // 
            this.button_Activate.AccessibleDescription = null;
            this.button_Activate.AccessibleName = null;
            resources.ApplyResources(this.button_Activate, "button_Activate");
            this.button_Activate.BackgroundImage = null;
            this.button_Activate.Font = null;
            this.button_Activate.ImageList = this.imageList_DB_State;
            this.button_Activate.Name = "button_Activate";
            this.toolTip_Manager.SetToolTip(this.button_Activate, resources.GetString("button_Activate.ToolTip"));
            this.button_Activate.UseVisualStyleBackColor = true;
            this.button_Activate.Click += new System.EventHandler(this.button_Activate_Click);
            // 
            // button_Rename
            // 
            this.button_Rename.AccessibleDescription = null;
            this.button_Rename.AccessibleName = null;
            resources.ApplyResources(this.button_Rename, "button_Rename");
            this.button_Rename.BackgroundImage = null;
            this.button_Rename.Font = null;
            this.button_Rename.Image = global::Galtarix.QUANODOR.AdministrationUI.Properties.Resources.Icon_Rename;
            this.button_Rename.Name = "button_Rename";
            this.toolTip_Manager.SetToolTip(this.button_Rename, resources.GetString("button_Rename.ToolTip"));
            this.button_Rename.UseVisualStyleBackColor = true;
            this.button_Rename.Click += new System.EventHandler(this.button_Rename_Click);
            // 
            // tabSettingsAndReport
            // 
            this.tabSettingsAndReport.AccessibleDescription = null;
            this.tabSettingsAndReport.AccessibleName = null;
            resources.ApplyResources(this.tabSettingsAndReport, "tabSettingsAndReport");
            this.tabSettingsAndReport.BackgroundImage = null;
            this.tabSettingsAndReport.Controls.Add(this.tabDBSettings);
            this.tabSettingsAndReport.Controls.Add(this.tabServerLogReport);
            this.tabSettingsAndReport.Font = null;
            this.tabSettingsAndReport.MinimumSize = new System.Drawing.Size(683, 523);
            this.tabSettingsAndReport.Name = "tabSettingsAndReport";
            this.tabSettingsAndReport.SelectedIndex = 0;
            this.toolTip_Manager.SetToolTip(this.tabSettingsAndReport, resources.GetString("tabSettingsAndReport.ToolTip"));
            this.tabSettingsAndReport.Selected += new System.Windows.Forms.TabControlEventHandler(this.tabSettingsAndReport_Selected);
            // 
            // tabDBSettings
            // 
            this.tabDBSettings.AccessibleDescription = null;
            this.tabDBSettings.AccessibleName = null;
            resources.ApplyResources(this.tabDBSettings, "tabDBSettings");
            this.tabDBSettings.BackgroundImage = null;
            this.tabDBSettings.Controls.Add(this.textBox_ProgressRecords);
            this.tabDBSettings.Controls.Add(this.textBox_TotalRecords);
            this.tabDBSettings.Controls.Add(this.textBox_DBStatus);
            this.tabDBSettings.Controls.Add(this.textBox_DatabaseType);
            this.tabDBSettings.Controls.Add(this.label_DatabaseType);
            this.tabDBSettings.Controls.Add(this.progressBar_Import);
            this.tabDBSettings.Controls.Add(this.button_CancelImport);
            this.tabDBSettings.Controls.Add(this.groupBox_TablePreview);
            this.tabDBSettings.Controls.Add(this.textBox_DBSource);
            this.tabDBSettings.Controls.Add(this.label_TotalRecords);
            this.tabDBSettings.Controls.Add(this.button_GeneralSettings);
            this.tabDBSettings.Controls.Add(this.button_ImportSettings);
            this.tabDBSettings.Controls.Add(this.labelDBStatus);
            this.tabDBSettings.Controls.Add(this.label_DBSource);
            this.tabDBSettings.Font = null;
            this.tabDBSettings.Name = "tabDBSettings";
            this.toolTip_Manager.SetToolTip(this.tabDBSettings, resources.GetString("tabDBSettings.ToolTip"));
            this.tabDBSettings.UseVisualStyleBackColor = true;
            // 
            // textBox_ProgressRecords
            // 
            this.textBox_ProgressRecords.AccessibleDescription = null;
            this.textBox_ProgressRecords.AccessibleName = null;
            resources.ApplyResources(this.textBox_ProgressRecords, "textBox_ProgressRecords");
            this.textBox_ProgressRecords.Font = null;
            this.textBox_ProgressRecords.Name = "textBox_ProgressRecords";
            this.toolTip_Manager.SetToolTip(this.textBox_ProgressRecords, resources.GetString("textBox_ProgressRecords.ToolTip"));
            // 
            // textBox_TotalRecords
            // 
            this.textBox_TotalRecords.AccessibleDescription = null;
            this.textBox_TotalRecords.AccessibleName = null;
            resources.ApplyResources(this.textBox_TotalRecords, "textBox_TotalRecords");
            this.textBox_TotalRecords.Font = null;
            this.textBox_TotalRecords.Name = "textBox_TotalRecords";
            this.toolTip_Manager.SetToolTip(this.textBox_TotalRecords, resources.GetString("textBox_TotalRecords.ToolTip"));
            // 
            // textBox_DBStatus
            // 
            this.textBox_DBStatus.AccessibleDescription = null;
            this.textBox_DBStatus.AccessibleName = null;
            resources.ApplyResources(this.textBox_DBStatus, "textBox_DBStatus");
            this.textBox_DBStatus.Font = null;
            this.textBox_DBStatus.Name = "textBox_DBStatus";
            this.toolTip_Manager.SetToolTip(this.textBox_DBStatus, resources.GetString("textBox_DBStatus.ToolTip"));
            // 
            // textBox_DatabaseType
            // 
            this.textBox_DatabaseType.AccessibleDescription = null;
            this.textBox_DatabaseType.AccessibleName = null;
            resources.ApplyResources(this.textBox_DatabaseType, "textBox_DatabaseType");
            this.textBox_DatabaseType.Font = null;
            this.textBox_DatabaseType.Name = "textBox_DatabaseType";
            this.toolTip_Manager.SetToolTip(this.textBox_DatabaseType, resources.GetString("textBox_DatabaseType.ToolTip"));
            // 
            // label_DatabaseType
            // 
            this.label_DatabaseType.AccessibleDescription = null;
            this.label_DatabaseType.AccessibleName = null;
            resources.ApplyResources(this.label_DatabaseType, "label_DatabaseType");
            this.label_DatabaseType.Font = null;
            this.label_DatabaseType.Name = "label_DatabaseType";
            this.toolTip_Manager.SetToolTip(this.label_DatabaseType, resources.GetString("label_DatabaseType.ToolTip"));
            // 
            // progressBar_Import
            // 
            this.progressBar_Import.AccessibleDescription = null;
            this.progressBar_Import.AccessibleName = null;
            resources.ApplyResources(this.progressBar_Import, "progressBar_Import");
            this.progressBar_Import.BackgroundImage = null;
            this.progressBar_Import.Font = null;
            this.progressBar_Import.Name = "progressBar_Import";
            this.progressBar_Import.Step = 1;
            this.progressBar_Import.Style = System.Windows.Forms.ProgressBarStyle.Continuous;
            this.toolTip_Manager.SetToolTip(this.progressBar_Import, resources.GetString("progressBar_Import.ToolTip"));
            // 
            // button_CancelImport
            // 
            this.button_CancelImport.AccessibleDescription = null;
            this.button_CancelImport.AccessibleName = null;
            resources.ApplyResources(this.button_CancelImport, "button_CancelImport");
            this.button_CancelImport.BackgroundImage = null;
            this.button_CancelImport.Font = null;
            this.button_CancelImport.Name = "button_CancelImport";
            this.toolTip_Manager.SetToolTip(this.button_CancelImport, resources.GetString("button_CancelImport.ToolTip"));
            this.button_CancelImport.UseVisualStyleBackColor = true;
            this.button_CancelImport.Click += new System.EventHandler(this.button_CancelImport_Click);
            // 
            // groupBox_TablePreview
            // 
            this.groupBox_TablePreview.AccessibleDescription = null;
            this.groupBox_TablePreview.AccessibleName = null;
            resources.ApplyResources(this.groupBox_TablePreview, "groupBox_TablePreview");
            this.groupBox_TablePreview.BackgroundImage = null;
            this.groupBox_TablePreview.Controls.Add(this.gridTableRecordsPreview);
            this.groupBox_TablePreview.Font = null;
            this.groupBox_TablePreview.Name = "groupBox_TablePreview";
            this.groupBox_TablePreview.TabStop = false;
            this.toolTip_Manager.SetToolTip(this.groupBox_TablePreview, resources.GetString("groupBox_TablePreview.ToolTip"));
            // 
            // gridTableRecordsPreview
            // 
            this.gridTableRecordsPreview.AccessibleDescription = null;
            this.gridTableRecordsPreview.AccessibleName = null;
            this.gridTableRecordsPreview.AllowUserToAddRows = false;
            this.gridTableRecordsPreview.AllowUserToDeleteRows = false;
            this.gridTableRecordsPreview.AllowUserToResizeRows = false;
            resources.ApplyResources(this.gridTableRecordsPreview, "gridTableRecordsPreview");
            this.gridTableRecordsPreview.BackgroundColor = System.Drawing.SystemColors.Window;
            this.gridTableRecordsPreview.BackgroundImage = null;
            this.gridTableRecordsPreview.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.gridTableRecordsPreview.Font = null;
            this.gridTableRecordsPreview.Name = "gridTableRecordsPreview";
            this.gridTableRecordsPreview.ReadOnly = true;
            this.gridTableRecordsPreview.ShowEditingIcon = false;
            this.toolTip_Manager.SetToolTip(this.gridTableRecordsPreview, resources.GetString("gridTableRecordsPreview.ToolTip"));
            // 
            // textBox_DBSource
            // 
            this.textBox_DBSource.AccessibleDescription = null;
            this.textBox_DBSource.AccessibleName = null;
            resources.ApplyResources(this.textBox_DBSource, "textBox_DBSource");
            this.textBox_DBSource.BackgroundImage = null;
            this.textBox_DBSource.Font = null;
            this.textBox_DBSource.Name = "textBox_DBSource";
            this.textBox_DBSource.ReadOnly = true;
            this.textBox_DBSource.TabStop = false;
            this.toolTip_Manager.SetToolTip(this.textBox_DBSource, resources.GetString("textBox_DBSource.ToolTip"));
            // 
            // label_TotalRecords
            // 
            this.label_TotalRecords.AccessibleDescription = null;
            this.label_TotalRecords.AccessibleName = null;
            resources.ApplyResources(this.label_TotalRecords, "label_TotalRecords");
            this.label_TotalRecords.Font = null;
            this.label_TotalRecords.Name = "label_TotalRecords";
            this.toolTip_Manager.SetToolTip(this.label_TotalRecords, resources.GetString("label_TotalRecords.ToolTip"));
            // 
            // button_GeneralSettings
            // 
            this.button_GeneralSettings.AccessibleDescription = null;
            this.button_GeneralSettings.AccessibleName = null;
            resources.ApplyResources(this.button_GeneralSettings, "button_GeneralSettings");
            this.button_GeneralSettings.BackgroundImage = null;
            this.button_GeneralSettings.Font = null;
            this.button_GeneralSettings.Name = "button_GeneralSettings";
            this.toolTip_Manager.SetToolTip(this.button_GeneralSettings, resources.GetString("button_GeneralSettings.ToolTip"));
            this.button_GeneralSettings.UseVisualStyleBackColor = true;
            this.button_GeneralSettings.Click += new System.EventHandler(this.button_GeneralSettings_Click);
            // 
            // button_ImportSettings
            // 
            this.button_ImportSettings.AccessibleDescription = null;
            this.button_ImportSettings.AccessibleName = null;
            resources.ApplyResources(this.button_ImportSettings, "button_ImportSettings");
            this.button_ImportSettings.BackgroundImage = null;
            this.button_ImportSettings.Font = null;
            this.button_ImportSettings.Name = "button_ImportSettings";
            this.toolTip_Manager.SetToolTip(this.button_ImportSettings, resources.GetString("button_ImportSettings.ToolTip"));
            this.button_ImportSettings.UseVisualStyleBackColor = true;
            this.button_ImportSettings.Click += new System.EventHandler(this.button_ImportSettings_Click);
            // 
            // labelDBStatus
            // 
            this.labelDBStatus.AccessibleDescription = null;
            this.labelDBStatus.AccessibleName = null;
            resources.ApplyResources(this.labelDBStatus, "labelDBStatus");
            this.labelDBStatus.Font = null;
            this.labelDBStatus.Name = "labelDBStatus";
            this.toolTip_Manager.SetToolTip(this.labelDBStatus, resources.GetString("labelDBStatus.ToolTip"));
            // 
            // label_DBSource
            // 
            this.label_DBSource.AccessibleDescription = null;
            this.label_DBSource.AccessibleName = null;
            resources.ApplyResources(this.label_DBSource, "label_DBSource");
            this.label_DBSource.Font = null;
            this.label_DBSource.Name = "label_DBSource";
            this.toolTip_Manager.SetToolTip(this.label_DBSource, resources.GetString("label_DBSource.ToolTip"));
            // 
            // tabServerLogReport
            // 
            this.tabServerLogReport.AccessibleDescription = null;
            this.tabServerLogReport.AccessibleName = null;
            resources.ApplyResources(this.tabServerLogReport, "tabServerLogReport");
            this.tabServerLogReport.BackgroundImage = null;
            this.tabServerLogReport.Controls.Add(this.rb_Warnings);
            this.tabServerLogReport.Controls.Add(this.rb_AllMessages);
            this.tabServerLogReport.Controls.Add(this.lbl_LogfilePreview);
            this.tabServerLogReport.Controls.Add(this.txt_LogfilePreview);
            this.tabServerLogReport.Controls.Add(this.btn_Clear);
            this.tabServerLogReport.Controls.Add(this.btn_Refresh);
            this.tabServerLogReport.Controls.Add(this.txt_Warnings);
            this.tabServerLogReport.Controls.Add(this.txt_Errors);
            this.tabServerLogReport.Controls.Add(this.lbl_Warnings);
            this.tabServerLogReport.Controls.Add(this.lbl_Errors);
            this.tabServerLogReport.Font = null;
            this.tabServerLogReport.Name = "tabServerLogReport";
            this.toolTip_Manager.SetToolTip(this.tabServerLogReport, resources.GetString("tabServerLogReport.ToolTip"));
            this.tabServerLogReport.UseVisualStyleBackColor = true;
            // 
            // rb_Warnings
            // 
            this.rb_Warnings.AccessibleDescription = null;
            this.rb_Warnings.AccessibleName = null;
            resources.ApplyResources(this.rb_Warnings, "rb_Warnings");
            this.rb_Warnings.BackgroundImage = null;
            this.rb_Warnings.Font = null;
            this.rb_Warnings.Name = "rb_Warnings";
            this.toolTip_Manager.SetToolTip(this.rb_Warnings, resources.GetString("rb_Warnings.ToolTip"));
            this.rb_Warnings.UseVisualStyleBackColor = true;
            this.rb_Warnings.CheckedChanged += new System.EventHandler(this.rb_CheckedChanged);
            // 
            // rb_AllMessages
            // 
            this.rb_AllMessages.AccessibleDescription = null;
            this.rb_AllMessages.AccessibleName = null;
            resources.ApplyResources(this.rb_AllMessages, "rb_AllMessages");
            this.rb_AllMessages.BackgroundImage = null;
            this.rb_AllMessages.Checked = true;
            this.rb_AllMessages.Font = null;
            this.rb_AllMessages.Name = "rb_AllMessages";
            this.rb_AllMessages.TabStop = true;
            this.toolTip_Manager.SetToolTip(this.rb_AllMessages, resources.GetString("rb_AllMessages.ToolTip"));
            this.rb_AllMessages.UseVisualStyleBackColor = true;
            this.rb_AllMessages.CheckedChanged += new System.EventHandler(this.rb_CheckedChanged);
            // 
            // lbl_LogfilePreview
            // 
            this.lbl_LogfilePreview.AccessibleDescription = null;
            this.lbl_LogfilePreview.AccessibleName = null;
            resources.ApplyResources(this.lbl_LogfilePreview, "lbl_LogfilePreview");
            this.lbl_LogfilePreview.Font = null;
            this.lbl_LogfilePreview.Name = "lbl_LogfilePreview";
            this.toolTip_Manager.SetToolTip(this.lbl_LogfilePreview, resources.GetString("lbl_LogfilePreview.ToolTip"));
            // 
            // txt_LogfilePreview
            // 
            this.txt_LogfilePreview.AccessibleDescription = null;
            this.txt_LogfilePreview.AccessibleName = null;
            resources.ApplyResources(this.txt_LogfilePreview, "txt_LogfilePreview");
            this.txt_LogfilePreview.BackgroundImage = null;
            this.txt_LogfilePreview.Font = null;
            this.txt_LogfilePreview.Name = "txt_LogfilePreview";
            this.txt_LogfilePreview.ReadOnly = true;
            this.txt_LogfilePreview.Text = MainAdministrationDialog_lng.SelectLanguage;
            this.toolTip_Manager.SetToolTip(this.txt_LogfilePreview, resources.GetString("txt_LogfilePreview.ToolTip"));
            // 
            // btn_Clear
            // 
            this.btn_Clear.AccessibleDescription = null;
            this.btn_Clear.AccessibleName = null;
            resources.ApplyResources(this.btn_Clear, "btn_Clear");
            this.btn_Clear.BackgroundImage = null;
            this.btn_Clear.Font = null;
            this.btn_Clear.Name = "btn_Clear";
            this.toolTip_Manager.SetToolTip(this.btn_Clear, resources.GetString("btn_Clear.ToolTip"));
            this.btn_Clear.UseVisualStyleBackColor = true;
            this.btn_Clear.Click += new System.EventHandler(this.btn_Clear_Click);
            // 
            // btn_Refresh
            // 
            this.btn_Refresh.AccessibleDescription = null;
            this.btn_Refresh.AccessibleName = null;
            resources.ApplyResources(this.btn_Refresh, "btn_Refresh");
            this.btn_Refresh.BackgroundImage = null;
            this.btn_Refresh.Font = null;
            this.btn_Refresh.Name = "btn_Refresh";
            this.toolTip_Manager.SetToolTip(this.btn_Refresh, resources.GetString("btn_Refresh.ToolTip"));
            this.btn_Refresh.UseVisualStyleBackColor = true;
            this.btn_Refresh.Click += new System.EventHandler(this.btn_Refresh_Click);
            // 
            // txt_Warnings
            // 
            this.txt_Warnings.AccessibleDescription = null;
            this.txt_Warnings.AccessibleName = null;
            resources.ApplyResources(this.txt_Warnings, "txt_Warnings");
            this.txt_Warnings.Font = null;
            this.txt_Warnings.Name = "txt_Warnings";
            this.toolTip_Manager.SetToolTip(this.txt_Warnings, resources.GetString("txt_Warnings.ToolTip"));
            // 
            // txt_Errors
            // 
            this.txt_Errors.AccessibleDescription = null;
            this.txt_Errors.AccessibleName = null;
            resources.ApplyResources(this.txt_Errors, "txt_Errors");
            this.txt_Errors.Font = null;
            this.txt_Errors.Name = "txt_Errors";
            this.toolTip_Manager.SetToolTip(this.txt_Errors, resources.GetString("txt_Errors.ToolTip"));
            // 
            // lbl_Warnings
            // 
            this.lbl_Warnings.AccessibleDescription = null;
            this.lbl_Warnings.AccessibleName = null;
            resources.ApplyResources(this.lbl_Warnings, "lbl_Warnings");
            this.lbl_Warnings.Font = null;
            this.lbl_Warnings.Name = "lbl_Warnings";
            this.toolTip_Manager.SetToolTip(this.lbl_Warnings, resources.GetString("lbl_Warnings.ToolTip"));
            // 
            // lbl_Errors
            // 
            this.lbl_Errors.AccessibleDescription = null;
            this.lbl_Errors.AccessibleName = null;
            resources.ApplyResources(this.lbl_Errors, "lbl_Errors");
            this.lbl_Errors.Font = null;
            this.lbl_Errors.Name = "lbl_Errors";
            this.toolTip_Manager.SetToolTip(this.lbl_Errors, resources.GetString("lbl_Errors.ToolTip"));
            // 
            // backgroundWorkerImport
            // 
            this.backgroundWorkerImport.WorkerReportsProgress = true;
            this.backgroundWorkerImport.WorkerSupportsCancellation = true;
            this.backgroundWorkerImport.DoWork += new System.ComponentModel.DoWorkEventHandler(this.backgroundWorkerImport_DoWork);
            this.backgroundWorkerImport.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.backgroundWorkerImport_RunWorkerCompleted);
            this.backgroundWorkerImport.ProgressChanged += new System.ComponentModel.ProgressChangedEventHandler(this.backgroundWorkerImport_ProgressChanged);
            // 
            // DatabasePropertiesControl
            // 
            this.AccessibleDescription = null;
            this.AccessibleName = null;
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit;
            resources.ApplyResources(this, "$this");
            this.BackgroundImage = null;
            this.Controls.Add(this.splitContainer1);
            this.Font = null;
            this.Name = "DatabasePropertiesControl";
            this.toolTip_Manager.SetToolTip(this, resources.GetString("$this.ToolTip"));
            this.PreviewKeyDown += new System.Windows.Forms.PreviewKeyDownEventHandler(this.splitContainer1_PreviewKeyDown);
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel2.ResumeLayout(false);
            this.splitContainer1.ResumeLayout(false);
            this.groupBox_AvailableDatabases.ResumeLayout(false);
            this.tabSettingsAndReport.ResumeLayout(false);
            this.tabDBSettings.ResumeLayout(false);
            this.tabDBSettings.PerformLayout();
            this.groupBox_TablePreview.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gridTableRecordsPreview)).EndInit();
            this.tabServerLogReport.ResumeLayout(false);
            this.tabServerLogReport.PerformLayout();
            this.ResumeLayout(false);

        }
        #endregion

        #endregion
    }

    #endregion
}
