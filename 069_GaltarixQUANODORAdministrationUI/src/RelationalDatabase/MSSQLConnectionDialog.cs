/*
 * Collects MSSQL connection settings (server, authentication, database) in a modal form and turns
 * them into a RelationalConnectionObject. The constructor opens a configuration proxy from the
 * given login credentials. That proxy lists servers on the network, lists the databases of the
 * chosen server and tests the connection, and it is closed in FormClosing.
 * SetAvailableServerHistory seeds the server list and preselects stored settings.
 * CreateConnectionObject is the one place that reads the controls; OK, database listing and the
 * test all go through it. It compares against the stored ConnectionObject and `_passwordChanged`
 * to decide whether the loaded object is reused. After OK, ConnectionObject holds the result and
 * AvailableSqlServers may have gained the chosen server.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Global;


// ReSharper disable once CheckNamespace
namespace Galtarix.QUANODOR.AdministrationUI.RelationalDatabase
{
    /// <summary>
    /// A <see cref="Form"/> used to provide a dialog for specifying the MSSQL connection parameters and choosing an appropriate database.
    /// </summary>
    public partial class MSSQLConnectionDialog
        : Form
    {
        /// <summary>
        /// Stays null if the connect call in the constructor throws; the handlers that use it catch
        /// the resulting exception and show its message.
        /// </summary>
        private readonly QUANODORConfigProxy _configProxy;
        /// <summary>
        /// Set by every TextChanged of the password box, including programmatic assignments, so
        /// code that fills the box itself must clear it afterwards.
        /// </summary>
        private bool _passwordChanged;

        /// <summary>
        /// List of available MSSQL servers
        /// </summary>
        public List<string> AvailableSqlServers { get; private set; }

        /// <summary>
        /// The <see cref="RelationalConnectionObject"/> reflects all user selections
        /// </summary>
        public RelationalConnectionObject ConnectionObject { get; private set; }

        /// <summary>
        /// Constructor
        /// </summary>
        public MSSQLConnectionDialog(LoginCredentials credentials)
        {
            InitializeComponent();

            // Cleared after InitializeComponent so the dialog starts with the password treated as
            // untouched.
            _passwordChanged = false;

            try
            {
                _configProxy = ConnectionHelper.Connect(
                    credentials.ServerName, credentials.InstanceName, credentials.ServerPort, credentials.IsSingleSignOn,
                    credentials.Domain, credentials.Username, credentials.GetPassword(), true);
            }
            catch (Exception exception)
            {
                // A failed connect only shows the message; the dialog is still created and can be
                // shown.
                ShowErrorMessage(exception.Message);
            }
        }
        
        /// <summary>
        /// Close QUANODOR connection
        /// </summary>
        private void CloseQuanodorConnection()
        {
            // Needed because the proxy is null when connecting failed in the constructor.
            if (_configProxy != null)
            {
                _configProxy.CloseProxy();
            }
        }

        /// <summary>
        /// Refresh available MSSQL servers
        /// </summary>
        private void btn_Refresh_Click(object sender, EventArgs e)
        {
            // Unlike the drop-down handler, this always queries the network, even if the list
            // already has entries.
            Cursor = Cursors.WaitCursor;
            try
            {
                GetAvailableServersInNetwork();
            }
            catch (Exception exception)
            {
                ShowErrorMessage(exception.Message);
            }
            Cursor = Cursors.Default;
        }

        private void cmb_DatabaseNames_DropDown(object sender, EventArgs e)
        {
            Cursor = Cursors.WaitCursor;

            try
            {
                // The list is rebuilt from the current control values each time it opens. If the
                // server or SQL login is missing, CreateConnectionObject throws after the list was
                // already reset, so the box stays empty.
                GetAvailableDatabases();
            }
            catch (Exception exception)
            {
                ShowErrorMessage(exception.Message);
            }

            Cursor = Cursors.Default;
        }

        private void rb_Authentication_CheckedChanged(object sender, EventArgs e)
        {
            // Both radio buttons share this handler, so one toggle raises it twice. Both calls
            // read the Windows button, so they reach the same result.
            if (rb_UseWindowsAuthentication.Checked)
            {
                DisableSqlLogin();
            }
            else
            {
                EnableSqlLogin();
            }
        }

        private void cmb_ServerList_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The database list belongs to the previously selected server, so it is dropped.
            ResetDatabaseList();
        }

        /// <summary>
        /// User clicked OK, so if necessary a new entry will be added to the history of available servers
        /// </summary>
        private void btn_Ok_Click(object sender, EventArgs e)
        {
            try
            {
                // Throws when no server is chosen or the SQL login is incomplete; DialogResult is
                // then never set and the dialog stays open.
                ConnectionObject = CreateConnectionObject();

                DialogResult = DialogResult.OK;

                // Add the new connection entry to the available servers list only if unknown
                if (AvailableSqlServers != null && AvailableSqlServers.Find(o => o == ConnectionObject.Servername) == null)
                {
                    // Find uses string equality, so a name differing only in case is added again.
                    // The list is the instance handed to SetAvailableServerHistory or the one from
                    // the network lookup, so the caller's list grows.
                    AvailableSqlServers.Add(ConnectionObject.Servername);
                }
 
                // Closing raises FormClosing, which closes the proxy.
                Close();
            }
            catch (Exception exception)
            {
                ShowErrorMessage(exception.Message);
            }
        }

        private void btn_Cancel_Click(object sender, EventArgs e)
        {
            // Cleared so a preloaded object from SetupUiWithExistingSettings is not read as a
            // selection after cancelling.
            ConnectionObject = null;

            DialogResult = DialogResult.Cancel;

            Close();
        }

        private void btn_Help_Click(object sender, EventArgs e)
        {
            ShowHelp();
        }

        private void MSSQLConnectionDialog_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            ShowHelp();
        }

        private void cmb_ServerList_DropDown(object sender, EventArgs e)
        {
            Cursor = Cursors.WaitCursor;
            try
            {
                // Only an empty list triggers the network lookup. A list bound from the history
                // counts as filled, so Refresh is the way to force a new lookup.
                if (cmb_ServerList.Items.Count == 0)
                {
                    GetAvailableServersInNetwork();
                }
            }
            catch (Exception exception)
            {
                ShowErrorMessage(exception.Message);
            }
            Cursor = Cursors.Default;
        }

        /// <summary>
        /// Try to open the specific help entry in the internet browser, otherwise show the error in a messagebox
        /// </summary>
        private void ShowHelp()
        {
            try
            {
                HelpAccessor.ShowWebHelp(7110, Text);
            }
            catch (Exception exception)
            {
                // The caption is the administration title rather than the dialog text used by
                // ShowErrorMessage.
                MessageBox.Show(exception.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK,
                    MessageBoxIcon.Error);
            }

        }

        /// <summary>
        /// Initialize combobox categories and preselect given connection settings
        /// </summary>
        public void SetAvailableServerHistory(List<string> history, RelationalConnectionObject relConnectionObject)
        {
            // The reference is kept even when null or empty; btn_Ok_Click skips the history update
            // for null.
            AvailableSqlServers = history;

            try
            {
                // Non-empty history binds it and preselects. Otherwise only a stored object with
                // both server and database gets a single server entry. In all other cases nothing
                // is preselected.
                if (AvailableSqlServers != null && AvailableSqlServers.Count > 0)
                {
                    cmb_ServerList.DataSource = AvailableSqlServers;
                    cmb_ServerList.Refresh();

                    SetupUiWithExistingSettings(relConnectionObject);
                }
                else if (relConnectionObject != null && !string.IsNullOrEmpty(relConnectionObject.Servername) && !string.IsNullOrEmpty(relConnectionObject.Database))
                {
                    // server has been configured, but the history list is null / empty
                    cmb_ServerList.Items.Add(relConnectionObject.Servername);
                    // Items can be filled directly here only because no DataSource is bound on
                    // this path; WinForms rejects Items changes while one is bound.
                    SetupUiWithExistingSettings(relConnectionObject);
                    
                }
            }
            catch (Exception exception)
            {
                ShowErrorMessage(exception.Message);
            }
        }

        /// <summary>
        /// Initialize dialog controls/checkboxes with existing connection settings
        /// </summary>
        private void SetupUiWithExistingSettings(RelationalConnectionObject relConnectionObject)
        {
            // Stored first, so the CreateConnectionObject call inside GetAvailableDatabases below
            // already compares against it.
            ConnectionObject = relConnectionObject;

            if (relConnectionObject != null)
            {
                if (!string.IsNullOrEmpty(relConnectionObject.Servername))
                {
                    // Changing the selection raises SelectedIndexChanged, which clears the
                    // database list; it is therefore filled only afterwards.
                    cmb_ServerList.SelectedItem = relConnectionObject.Servername;
                }

                if (relConnectionObject.UseWindowsAuthentification)
                {
                    // Checking a radio button raises CheckedChanged, which enables or disables the
                    // login boxes to match.
                    rb_UseWindowsAuthentication.Checked = true;
                }
                else
                {
                    rb_UseSQLAuthentication.Checked = true;
                    txt_Username.Text = relConnectionObject.Username;
                    
                    var password = relConnectionObject.Password;
                    // This assignment raises TextChanged and sets `_passwordChanged`, which is why
                    // it is cleared again below.
                    txt_Password.Text = Encrypter.GetStringFromByteArray(password);
                }

                _passwordChanged = false;
                // get list of available databases / tables
                if (!string.IsNullOrEmpty(relConnectionObject.Servername))
                {
                    // Only when stored password bytes exist is the server asked for its databases.
                    // Example: a stored object with an empty password and database "A" gets the
                    // list ["A"] without contacting the server.
                    if (relConnectionObject.Password.Length > 0)
                    {
                        GetAvailableDatabases();
                    }
                    else
                    {
                        var databaseList = new List<string> {relConnectionObject.Database};
                        cmb_DatabaseNames.DataSource = databaseList;
                    }

                    if (!string.IsNullOrEmpty(relConnectionObject.Database))
                    {
                        // Selecting the database raises SelectedIndexChanged, which enables OK.
                        cmb_DatabaseNames.SelectedItem = relConnectionObject.Database;
                    }
                }
            }
        }

        /// <summary>
        /// Query proxy for available SQL server instances
        /// </summary>
        private void GetAvailableServersInNetwork()
        {
            // A null or empty result leaves the combo box and AvailableSqlServers unchanged.
            var sqlServers = _configProxy.GetRelationalDatabaseServersInNetwork(eRelationalServerType.MSSql);

            if (sqlServers != null && sqlServers.Count > 0)
            {
                cmb_ServerList.DataSource = sqlServers;
                cmb_ServerList.Refresh();
                // Selecting the first server raises SelectedIndexChanged and so clears the
                // database list.
                cmb_ServerList.SelectedIndex = 0;
                // The history list passed in earlier is replaced, so OK then adds to this network
                // list instead.
                AvailableSqlServers = sqlServers;
            }
        }

        /// <summary>
        /// Query proxy for available SQL server databases with currently configured connection settings
        /// </summary>
        private void GetAvailableDatabases()
        {
            // Reset first so that a throwing CreateConnectionObject or proxy call leaves an empty
            // list rather than one for another server.
            ResetDatabaseList();
            
            var connectionObject = CreateConnectionObject();

            // The list was just reset, so the object built above carries no database.
            var databases = _configProxy.GetListOfDatabasesFromRelationalDatabaseServer(connectionObject);

            if (databases != null)
            {
                cmb_DatabaseNames.DataSource = databases;
                cmb_DatabaseNames.Refresh();

                // An empty result binds an empty list with nothing selected, so OK is not enabled
                // by this path.
                if (databases.Count > 0)
                {
                    cmb_DatabaseNames.SelectedIndex = 0;
                }
            }
        }

        /// <summary>
        /// Clear database combo box
        /// </summary>
        private void ResetDatabaseList()
        {
            cmb_DatabaseNames.DataSource = null;
            cmb_DatabaseNames.Refresh();
        }

        /// <summary>
        /// Create and return the MSSQL connection object
        /// </summary>
        private RelationalConnectionObject CreateConnectionObject()
        {
            var obj = new RelationalConnectionObject();

            string servername;

            // A listed entry wins; otherwise text typed into the editable box is used. Example:
            // typing a server not in the list leaves SelectedItem null and Text is taken.
            if (cmb_ServerList.SelectedItem != null)
            {
                servername = cmb_ServerList.SelectedItem.ToString();
            }
            else if (!string.IsNullOrEmpty(cmb_ServerList.Text))
            {
                servername = cmb_ServerList.Text;
            }
            else
            {
                throw new Exception(MainAdministrationDialog_lng.NoSQLServerSelected);
            }
           
            if (!string.IsNullOrEmpty(servername))
            {
                obj.Servername = servername;
                obj.Type = eRelationalServerType.MSSql;

                if (rb_UseWindowsAuthentication.Checked)
                {
                    obj.UseWindowsAuthentification = true;
                }
                else
                {
                    // SQL authentication needs both a user name and a password; either one empty
                    // throws.
                    if (string.IsNullOrEmpty(txt_Username.Text) || string.IsNullOrEmpty(txt_Password.Text))
                    {
                        throw new Exception(MainAdministrationDialog_lng.SQLUserNameCannotBeEmpty);
                    }

                    obj.Username = txt_Username.Text;

                    string password = txt_Password.Text;
                    
                    obj.Password = Encrypter.GetEncryptableByteArrayFromString(ref password);
                    
                    obj.UseWindowsAuthentification = false;
                }

                // The database is optional, so an object without one is still returned, as happens
                // during database listing.
                if (cmb_DatabaseNames.SelectedItem != null)
                {
                    string selectedDbName = cmb_DatabaseNames.SelectedItem.ToString();
                    if (!string.IsNullOrEmpty(selectedDbName))
                    {
                        obj.Database = selectedDbName;
                    }
                }
            }

            // if we have an existing connection object do a little check
            if (ConnectionObject != null && !_passwordChanged)
            {
                // prevent overriding settings
                if (ConnectionObject.Username != obj.Username)
                {
                    // A changed user name or server means the stored object no longer applies, so
                    // the object built from the controls is used.
                    return obj;
                }

                if (ConnectionObject.Servername != obj.Servername)
                {
                    return obj;
                }

                // Example: the stored object has server S1, user u and database A. Picking B
                // without editing the password returns a copy with B.
                if (ConnectionObject.Database != obj.Database && !string.IsNullOrEmpty(obj.Database))
                {
                    // A copy takes the new database, so the stored object stays as loaded.
                    return new RelationalConnectionObject(ConnectionObject) { Database = obj.Database };
                }

                // When the user name, server and database still match, the stored object is returned
                // instead of the new one. Its password bytes and other settings are kept as loaded.
                obj = ConnectionObject;
            }

            // Example of reuse: with an untouched password and no database selected, the stored
            // object comes back whole, including its database.
            return obj;
        }

        /// <summary>
        /// Show messages
        /// </summary>
        /// <param name="message"></param>
        private void ShowErrorMessage(string message)
        {
            // Callers set the wait cursor before the failing call, so it is restored before the
            // message box blocks.
            Cursor = Cursors.Default;
            MessageBox.Show(message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        /// <summary>
        /// Disable textboxes for using SQL server authentification
        /// </summary>
        private void DisableSqlLogin()
        {
            lbl_Username.Enabled = false;
            lbl_Password.Enabled = false;
            txt_Username.Enabled = false;
            txt_Password.Enabled = false;
        }

        private void EnableSqlLogin()
        {
            lbl_Username.Enabled = true;
            lbl_Password.Enabled = true;
            txt_Username.Enabled = true;
            txt_Password.Enabled = true;
        }

        private void cmb_DatabaseNames_SelectedIndexChanged(object sender, EventArgs e)
        {
            EnableTestAndOkButton();
        }

        private void EnableTestAndOkButton()
        {
            // Nothing else in this class assigns btn_Ok.Enabled, so choosing a database is what
            // turns OK on.
            btn_Ok.Enabled = true;
        }

        private void txt_Password_TextChanged(object sender, EventArgs e)
        {
            // Also raised when SetupUiWithExistingSettings fills the box, which is why that method
            // clears the flag afterwards.
            _passwordChanged = true;
        }

        private void MSSQLConnectionDialog_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Runs for every way the form closes, whether OK, Cancel or the window's close box, so
            // the proxy is closed exactly here.
            CloseQuanodorConnection();
        }

        private void buttonTest_Click(object sender, EventArgs e)
        {
            TestConnection();
        }

        /// <summary>
        /// Tests the connection to the MSSQL database
        /// </summary>
        private void TestConnection()
        {
            Cursor = Cursors.WaitCursor;
            try
            {
                var relationalConnectionObject = CreateConnectionObject();

                // check version of server configuration interface
                if (_configProxy.IsServerConfigurationInterfaceIsGreaterThan(new System.Version(1, 1)))
                {
                    if (_configProxy.TestDatabaseConnection(relationalConnectionObject) == false)
                    {
                        Cursor = Cursors.Default;
                        // No exception message exists in this case, so the generic "unknown" text
                        // is shown as the reason.
                        MessageBox.Show(
                            String.Format("{0} '{1}'", MainAdministrationDialog_lng.TestConnectionFails,
                                MainAdministrationDialog_lng.Unknown), Text, MessageBoxButtons.OK,
                            MessageBoxIcon.Warning);
                        return;
                    }
                }
                else
                {
                    // The returned listing is not used; only whether the call throws matters.
                    _configProxy.GetTablesAndViewsAndStoredProcedureFromRelationalDatabase(relationalConnectionObject);
                }

                Cursor = Cursors.Default;
                MessageBox.Show(MainAdministrationDialog_lng.TestConnectionSuccess, Text, MessageBoxButtons.OK,
                    MessageBoxIcon.Information);
            }
            catch (Exception exception)
            {
                // This also catches CreateConnectionObject errors, so a missing server or login
                // shows up as a failed test.
                Cursor = Cursors.Default;
                MessageBox.Show(
                    String.Format("{0} '{1}'", MainAdministrationDialog_lng.TestConnectionFails, exception.Message),
                    Text,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning);
            }
        }
    }
}
