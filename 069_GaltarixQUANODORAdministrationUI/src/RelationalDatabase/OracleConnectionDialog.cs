/*
 * Collects an Oracle server name, user name and password, builds a relational connection object
 * from them and checks it through a configuration server before handing it back. The constructor
 * opens a configuration proxy from the login credentials, and that proxy is used by both the Test
 * and OK paths and closed when the form closes. SetSelectedDatabase can preload an existing
 * connection object first, and a password-edit flag then decides whether that object is reused or
 * replaced. OK and Test both go through TestConnection, which calls CreateConnectionObject, so
 * input validation errors appear as connection test failures.
 */
using System;
using System.Windows.Forms;
using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.AdministrationUI.RelationalDatabase
{
    public partial class OracleConnectionDialog : Form
    {
        private readonly QUANODORConfigProxy _configProxy;
        /// <summary>
        /// Set by every text change in the password box, including programmatic ones, so code that
        /// fills the box must reset it afterwards.
        /// </summary>
        private bool _passwordChanged;

        /// <summary>
        /// Holds the preloaded object after SetSelectedDatabase, the built or reused object after
        /// OK, and null after Cancel.
        /// </summary>
        public RelationalConnectionObject ConnectionObject { get; private set; }

        public OracleConnectionDialog(LoginCredentials credentials)
        {
            InitializeComponent();

            try
            {
                _configProxy = ConnectionHelper.Connect(credentials.ServerName, credentials.InstanceName, credentials.ServerPort, credentials.IsSingleSignOn,
                    credentials.Domain, credentials.Username, credentials.GetPassword(), true);
                _passwordChanged = false;
            }
            catch (Exception ex)
            {
                ShowErrorMessage(ex.Message);
            }
        }

        private void CloseQuanodorConnection()
        {
            if (_configProxy != null) _configProxy.CloseProxy();
        }

        public void SetSelectedDatabase(RelationalConnectionObject connOb, bool connectToServer)
        {
            try
            {
                ConnectionObject = connOb;
                // Only a non-empty stored server name overwrites the box, so an empty one leaves
                // the current text in place.
                if (!String.IsNullOrEmpty(connOb.Servername))
                {
                    txt_ServerName.Text = connOb.Servername;
                }
                txt_Username.Text = connOb.Username;
                var passwordArray = connOb.Password;
                txt_Password.Text = Encrypter.GetStringFromByteArray(passwordArray);
                // Assigning the password text above raises TextChanged, which sets the flag;
                // resetting it here keeps a preloaded password from counting as a user edit.
                _passwordChanged = false;
            }
            catch (Exception ex)
            {
                ShowErrorMessage(ex.Message);
            }
        }

        private void ShowErrorMessage(string message)
        {
            Cursor = Cursors.Default;
            MessageBox.Show(message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        private void btn_Help_Click(object sender, EventArgs e)
        {
            ShowHelp();
        }

        private void btn_Cancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            ConnectionObject = null;
            Close();
        }

        private void btn_Ok_Click(object sender, EventArgs e)
        {
            // Passing false suppresses the success message; on failure the warning has already
            // been shown and the dialog stays open.
            if (!TestConnection(false))
            {
                return;
            }

            ConnectionObject = CreateConnectionObject();

            DialogResult = DialogResult.OK;
            Close();
        }

        private void ShowHelp()
        {
            try
            {
                const int topicId = 7130;
                HelpAccessor.ShowWebHelp(topicId, Text);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Example: preloaded object with server DB1 and user admin, user clicks OK without
        /// touching the password; the new object matches on user and server, so the preloaded
        /// instance is returned with its stored password bytes.
        /// </summary>
        private RelationalConnectionObject CreateConnectionObject()
        {
            var newConnObject = new RelationalConnectionObject();
            // When Oracle after server name which is not empty must be enter
            if (!string.IsNullOrEmpty(txt_ServerName.Text))
            {
                var servername = txt_ServerName.Text;
                if (!string.IsNullOrEmpty(servername))
                {
                    newConnObject.Servername = servername;
                    newConnObject.Type = eRelationalServerType.Oracle;
                    // Either field empty throws; TestConnection catches it and shows the message
                    // as a test failure.
                    if (string.IsNullOrEmpty(txt_Username.Text) || string.IsNullOrEmpty(txt_Password.Text))
                    {
                        throw new Exception(MainAdministrationDialog_lng.SQLUserNameCannotBeEmpty);
                    }

                    newConnObject.Username = txt_Username.Text;
                    var password = txt_Password.Text;
                    newConnObject.Password = Encrypter.GetEncryptableByteArrayFromString(ref password);
                    newConnObject.UseWindowsAuthentification = false;
                }
            }
            else
            {
                throw new Exception(MainAdministrationDialog_lng.NoOracleServerSelected);
            }

            // Check if something is already present and overwrite internal information.
            // For security reason the Username and the Password needs to be filled.
            if (ConnectionObject == null || _passwordChanged)
            {
                return newConnObject;
            }

            if (ConnectionObject.Username != newConnObject.Username)
            {
                return newConnObject;
            }
            // A changed user name or server name also forces the new object, since the stored
            // password belongs to the old login.
            if (ConnectionObject.Servername != newConnObject.Servername)
            {
                return newConnObject;
            }
            if (ConnectionObject.Database != newConnObject.Database && !String.IsNullOrEmpty(newConnObject.Database))
            {
                ConnectionObject.Database = newConnObject.Database;
            }

            // Returns the preloaded instance itself, so callers holding that reference see the
            // same object after OK.
            return ConnectionObject;
        }

        private void txt_Password_TextChanged(object sender, EventArgs e)
        {
            _passwordChanged = true;
        }

        private void OracleConnectionDialog_FormClosing(object sender, FormClosingEventArgs e)
        {
            CloseQuanodorConnection();
        }

        private void buttonTest_Click(object sender, EventArgs e)
        {
            TestConnection(true);
        }

        private bool TestConnection(bool showUiIfSucessful)
        {
            Cursor = Cursors.WaitCursor;
            try
            {
                var connectionObject = CreateConnectionObject();
                // Configuration servers with an interface version above 1.1 get a direct boolean
                // test; older ones are probed by listing tables, views and stored procedures,
                // where any exception counts as failure.
                if (_configProxy.IsServerConfigurationInterfaceIsGreaterThan(new System.Version(1, 1)))
                {
                    if (!_configProxy.TestDatabaseConnection(connectionObject))
                    {
                        Cursor = Cursors.Default;
                        // A false result carries no reason, so the message reports an unknown
                        // cause.
                        MessageBox.Show(
                            string.Format("{0} '{1}'", MainAdministrationDialog_lng.TestConnectionFails,
                                MainAdministrationDialog_lng.Unknown),
                            Text, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        return false;
                    }
                }
                else
                {
                    _configProxy.GetTablesAndViewsAndStoredProcedureFromRelationalDatabase(connectionObject);
                }
                Cursor = Cursors.Default;
                if (showUiIfSucessful)
                {
                    MessageBox.Show(MainAdministrationDialog_lng.TestConnectionSuccess, Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
                return true;
            }
            catch (Exception ex)
            {
                // Also receives validation errors thrown by CreateConnectionObject, so the cursor
                // is reset here in every failure path.
                Cursor = Cursors.Default;
                MessageBox.Show(string.Format("{0} '{1}'", MainAdministrationDialog_lng.TestConnectionFails, ex.Message),
                    Text, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
            return false;
        }
    }
}
